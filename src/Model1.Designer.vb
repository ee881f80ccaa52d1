Option Strict Off
Option Explicit On

Imports System
Imports System.Data.EntityClient
Imports System.Data.Objects
Imports System.Data.Objects.DataClasses
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

<EdmEntityTypeAttribute(NamespaceName:="iswaModel", Name:="symbolgroup"),  _
 Serializable(),  _
 DataContractAttribute(IsReference:=true)>  _
Partial Public Class symbolgroup
    Inherits EntityObject
    Public Shared Function Createsymbolgroup(code As Long) As symbolgroup
        Dim symbolgroup As New symbolgroup()
        symbolgroup.code = code
        Return symbolgroup
    End Function

	<EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
	 DataMemberAttribute()>  _
    Public Property code() As Long
		Get
			Return Me._code
		End Get
		Set
			If (Me._code <> value) Then
				Me.ReportPropertyChanging("code")
				Me._code = StructuralObject.SetValidValue(value)
				Me.ReportPropertyChanged("code")
			End If
		End Set
	End Property
	Private _code As Long

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property num() As Global.System.Nullable(Of Long)
		Get
			Return Me._num
		End Get
		Set
			Me.ReportPropertyChanging("num")
			Me._num = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("num")
		End Set
	End Property
	Private _num As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property cat_num() As Global.System.Nullable(Of Long)
		Get
			Return Me._cat_num
		End Get
		Set
			Me.ReportPropertyChanging("cat_num")
			Me._cat_num = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("cat_num")
		End Set
	End Property
	Private _cat_num As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property grp_num() As Global.System.Nullable(Of Long)
		Get
			Return Me._grp_num
		End Get
		Set
			Me.ReportPropertyChanging("grp_num")
			Me._grp_num = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("grp_num")
		End Set
	End Property
	Private _grp_num As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property color() As String
		Get
			Return Me._color
		End Get
		Set
			Me.ReportPropertyChanging("color")
			Me._color = StructuralObject.SetValidValue(value, true)
			Me.ReportPropertyChanged("color")
		End Set
	End Property
	Private _color As String

End Class

<EdmEntityTypeAttribute(NamespaceName:="iswaModel", Name:="symbol"),  _
 Serializable(),  _
 DataContractAttribute(IsReference:=true)>  _
Partial Public Class symbol
    Inherits EntityObject
    Public Shared Function Createsymbol(code As Long) As symbol
        Dim symbol As New symbol()
        symbol.code = code
        Return symbol
    End Function

	<EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
	 DataMemberAttribute()>  _
    Public Property code() As Long
		Get
			Return Me._code
		End Get
		Set
			If (Me._code <> value) Then
				Me.ReportPropertyChanging("code")
				Me._code = StructuralObject.SetValidValue(value)
				Me.ReportPropertyChanged("code")
			End If
		End Set
	End Property
	Private _code As Long

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property fill() As Global.System.Nullable(Of Long)
		Get
			Return Me._fill
		End Get
		Set
			Me.ReportPropertyChanging("fill")
			Me._fill = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("fill")
		End Set
	End Property
	Private _fill As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property rot() As Global.System.Nullable(Of Long)
		Get
			Return Me._rot
		End Get
		Set
			Me.ReportPropertyChanging("rot")
			Me._rot = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("rot")
		End Set
	End Property
	Private _rot As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property sg_code() As Global.System.Nullable(Of Long)
		Get
			Return Me._sg_code
		End Get
		Set
			Me.ReportPropertyChanging("sg_code")
			Me._sg_code = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("sg_code")
		End Set
	End Property
	Private _sg_code As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property bs_code() As Global.System.Nullable(Of Long)
		Get
			Return Me._bs_code
		End Get
		Set
			Me.ReportPropertyChanging("bs_code")
			Me._bs_code = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("bs_code")
		End Set
	End Property
	Private _bs_code As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property w() As Global.System.Nullable(Of Long)
		Get
			Return Me._w
		End Get
		Set
			Me.ReportPropertyChanging("w")
			Me._w = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("w")
		End Set
	End Property
	Private _w As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property h() As Global.System.Nullable(Of Long)
		Get
			Return Me._h
		End Get
		Set
			Me.ReportPropertyChanging("h")
			Me._h = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("h")
		End Set
	End Property
	Private _h As Global.System.Nullable(Of Long)

End Class

<EdmEntityTypeAttribute(NamespaceName:="iswaModel", Name:="basesymbol"),  _
 Serializable(),  _
 DataContractAttribute(IsReference:=true)>  _
Partial Public Class basesymbol
    Inherits EntityObject
    Public Shared Function Createbasesymbol(code As Long) As basesymbol
        Dim basesymbol As New basesymbol()
        basesymbol.code = code
        Return basesymbol
    End Function

	<EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
	 DataMemberAttribute()>  _
    Public Property code() As Long
		Get
			Return Me._code
		End Get
		Set
			If (Me._code <> value) Then
				Me.ReportPropertyChanging("code")
				Me._code = StructuralObject.SetValidValue(value)
				Me.ReportPropertyChanged("code")
			End If
		End Set
	End Property
	Private _code As Long

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property sg_code() As Global.System.Nullable(Of Long)
		Get
			Return Me._sg_code
		End Get
		Set
			Me.ReportPropertyChanging("sg_code")
			Me._sg_code = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("sg_code")
		End Set
	End Property
	Private _sg_code As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property num() As Global.System.Nullable(Of Long)
		Get
			Return Me._num
		End Get
		Set
			Me.ReportPropertyChanging("num")
			Me._num = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("num")
		End Set
	End Property
	Private _num As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property bas_num() As Global.System.Nullable(Of Long)
		Get
			Return Me._bas_num
		End Get
		Set
			Me.ReportPropertyChanging("bas_num")
			Me._bas_num = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("bas_num")
		End Set
	End Property
	Private _bas_num As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property var_num() As Global.System.Nullable(Of Long)
		Get
			Return Me._var_num
		End Get
		Set
			Me.ReportPropertyChanging("var_num")
			Me._var_num = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("var_num")
		End Set
	End Property
	Private _var_num As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property vars() As Global.System.Nullable(Of Long)
		Get
			Return Me._vars
		End Get
		Set
			Me.ReportPropertyChanging("vars")
			Me._vars = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("vars")
		End Set
	End Property
	Private _vars As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property fills() As Global.System.Nullable(Of Long)
		Get
			Return Me._fills
		End Get
		Set
			Me.ReportPropertyChanging("fills")
			Me._fills = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("fills")
		End Set
	End Property
	Private _fills As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property rots() As Global.System.Nullable(Of Long)
		Get
			Return Me._rots
		End Get
		Set
			Me.ReportPropertyChanging("rots")
			Me._rots = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("rots")
		End Set
	End Property
	Private _rots As Global.System.Nullable(Of Long)

End Class

<EdmEntityTypeAttribute(NamespaceName:="iswaModel", Name:="font_svg1"),  _
 Serializable(),  _
 DataContractAttribute(IsReference:=true)>  _
Partial Public Class font_svg1
    Inherits EntityObject
    Public Shared Function Createfont_svg1(code As Long) As font_svg1
        Dim font_svg1 As New font_svg1()
        font_svg1.code = code
        Return font_svg1
    End Function

	<EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
	 DataMemberAttribute()>  _
    Public Property code() As Long
		Get
			Return Me._code
		End Get
		Set
			If (Me._code <> value) Then
				Me.ReportPropertyChanging("code")
				Me._code = StructuralObject.SetValidValue(value)
				Me.ReportPropertyChanged("code")
			End If
		End Set
	End Property
	Private _code As Long

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property glyph() As String
		Get
			Return Me._glyph
		End Get
		Set
			Me.ReportPropertyChanging("glyph")
			Me._glyph = StructuralObject.SetValidValue(value, true)
			Me.ReportPropertyChanged("glyph")
		End Set
	End Property
	Private _glyph As String

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property bfid() As Global.System.Nullable(Of Long)
		Get
			Return Me._bfid
		End Get
		Set
			Me.ReportPropertyChanging("bfid")
			Me._bfid = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("bfid")
		End Set
	End Property
	Private _bfid As Global.System.Nullable(Of Long)

End Class

<EdmEntityTypeAttribute(NamespaceName:="iswaModel", Name:="font_svg1_basefills"),  _
 Serializable(),  _
 DataContractAttribute(IsReference:=true)>  _
Partial Public Class font_svg1_basefills
    Inherits EntityObject
    Public Shared Function Createfont_svg1_basefills(bfid As Long) As font_svg1_basefills
        Dim font_svg1_basefills As New font_svg1_basefills()
        font_svg1_basefills.bfid = bfid
        Return font_svg1_basefills
    End Function

	<EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
	 DataMemberAttribute()>  _
    Public Property bfid() As Long
		Get
			Return Me._bfid
		End Get
		Set
			If (Me._bfid <> value) Then
				Me.ReportPropertyChanging("bfid")
				Me._bfid = StructuralObject.SetValidValue(value)
				Me.ReportPropertyChanged("bfid")
			End If
		End Set
	End Property
	Private _bfid As Long

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property xml() As String
		Get
			Return Me._xml
		End Get
		Set
			Me.ReportPropertyChanging("xml")
			Me._xml = StructuralObject.SetValidValue(value, true)
			Me.ReportPropertyChanged("xml")
		End Set
	End Property
	Private _xml As String

End Class

<EdmEntityTypeAttribute(NamespaceName:="iswaModel", Name:="font_svg1_bfp"),  _
 Serializable(),  _
 DataContractAttribute(IsReference:=true)>  _
Partial Public Class font_svg1_bfp
    Inherits EntityObject
    Public Shared Function Createfont_svg1_bfp(bfpid As Long) As font_svg1_bfp
        Dim font_svg1_bfp As New font_svg1_bfp()
        font_svg1_bfp.bfpid = bfpid
        Return font_svg1_bfp
    End Function

	<EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
	 DataMemberAttribute()>  _
    Public Property bfpid() As Long
		Get
			Return Me._bfpid
		End Get
		Set
			If (Me._bfpid <> value) Then
				Me.ReportPropertyChanging("bfpid")
				Me._bfpid = StructuralObject.SetValidValue(value)
				Me.ReportPropertyChanged("bfpid")
			End If
		End Set
	End Property
	Private _bfpid As Long

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property bfid() As Global.System.Nullable(Of Long)
		Get
			Return Me._bfid
		End Get
		Set
			Me.ReportPropertyChanging("bfid")
			Me._bfid = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("bfid")
		End Set
	End Property
	Private _bfid As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property partid() As Global.System.Nullable(Of Long)
		Get
			Return Me._partid
		End Get
		Set
			Me.ReportPropertyChanging("partid")
			Me._partid = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("partid")
		End Set
	End Property
	Private _partid As Global.System.Nullable(Of Long)

End Class

<EdmEntityTypeAttribute(NamespaceName:="iswaModel", Name:="font_svg1_codeparts"),  _
 Serializable(),  _
 DataContractAttribute(IsReference:=true)>  _
Partial Public Class font_svg1_codeparts
    Inherits EntityObject
    Public Shared Function Createfont_svg1_codeparts(codepartsid As Long) As font_svg1_codeparts
        Dim font_svg1_codeparts As New font_svg1_codeparts()
        font_svg1_codeparts.codepartsid = codepartsid
        Return font_svg1_codeparts
    End Function

	<EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
	 DataMemberAttribute()>  _
    Public Property codepartsid() As Long
		Get
			Return Me._codepartsid
		End Get
		Set
			If (Me._codepartsid <> value) Then
				Me.ReportPropertyChanging("codepartsid")
				Me._codepartsid = StructuralObject.SetValidValue(value)
				Me.ReportPropertyChanged("codepartsid")
			End If
		End Set
	End Property
	Private _codepartsid As Long

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property code() As Global.System.Nullable(Of Long)
		Get
			Return Me._code
		End Get
		Set
			Me.ReportPropertyChanging("code")
			Me._code = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("code")
		End Set
	End Property
	Private _code As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property partid() As Global.System.Nullable(Of Long)
		Get
			Return Me._partid
		End Get
		Set
			Me.ReportPropertyChanging("partid")
			Me._partid = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("partid")
		End Set
	End Property
	Private _partid As Global.System.Nullable(Of Long)

End Class

<EdmEntityTypeAttribute(NamespaceName:="iswaModel", Name:="font_svg1_original"),  _
 Serializable(),  _
 DataContractAttribute(IsReference:=true)>  _
Partial Public Class font_svg1_original
    Inherits EntityObject
    Public Shared Function Createfont_svg1_original(code As Long) As font_svg1_original
        Dim font_svg1_original As New font_svg1_original()
        font_svg1_original.code = code
        Return font_svg1_original
    End Function

	<EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
	 DataMemberAttribute()>  _
    Public Property code() As Long
		Get
			Return Me._code
		End Get
		Set
			If (Me._code <> value) Then
				Me.ReportPropertyChanging("code")
				Me._code = StructuralObject.SetValidValue(value)
				Me.ReportPropertyChanged("code")
			End If
		End Set
	End Property
	Private _code As Long

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property glyph() As String
		Get
			Return Me._glyph
		End Get
		Set
			Me.ReportPropertyChanging("glyph")
			Me._glyph = StructuralObject.SetValidValue(value, true)
			Me.ReportPropertyChanged("glyph")
		End Set
	End Property
	Private _glyph As String

End Class

<EdmEntityTypeAttribute(NamespaceName:="iswaModel", Name:="font_svg1_parts"),  _
 Serializable(),  _
 DataContractAttribute(IsReference:=true)>  _
Partial Public Class font_svg1_parts
    Inherits EntityObject
    Public Shared Function Createfont_svg1_parts(partid As Long) As font_svg1_parts
        Dim font_svg1_parts As New font_svg1_parts()
        font_svg1_parts.partid = partid
        Return font_svg1_parts
    End Function

	<EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
	 DataMemberAttribute()>  _
    Public Property partid() As Long
		Get
			Return Me._partid
		End Get
		Set
			If (Me._partid <> value) Then
				Me.ReportPropertyChanging("partid")
				Me._partid = StructuralObject.SetValidValue(value)
				Me.ReportPropertyChanged("partid")
			End If
		End Set
	End Property
	Private _partid As Long

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property code() As Global.System.Nullable(Of Long)
		Get
			Return Me._code
		End Get
		Set
			Me.ReportPropertyChanging("code")
			Me._code = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("code")
		End Set
	End Property
	Private _code As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property xml() As String
		Get
			Return Me._xml
		End Get
		Set
			Me.ReportPropertyChanging("xml")
			Me._xml = StructuralObject.SetValidValue(value, true)
			Me.ReportPropertyChanged("xml")
		End Set
	End Property
	Private _xml As String

End Class

<EdmEntityTypeAttribute(NamespaceName:="iswaModel", Name:="font_svg1_symbols"),  _
 Serializable(),  _
 DataContractAttribute(IsReference:=true)>  _
Partial Public Class font_svg1_symbols
    Inherits EntityObject
    Public Shared Function Createfont_svg1_symbols(code As Long) As font_svg1_symbols
        Dim font_svg1_symbols As New font_svg1_symbols()
        font_svg1_symbols.code = code
        Return font_svg1_symbols
    End Function

	<EdmScalarPropertyAttribute(EntityKeyProperty:=true, IsNullable:=false),  _
	 DataMemberAttribute()>  _
    Public Property code() As Long
		Get
			Return Me._code
		End Get
		Set
			If (Me._code <> value) Then
				Me.ReportPropertyChanging("code")
				Me._code = StructuralObject.SetValidValue(value)
				Me.ReportPropertyChanged("code")
			End If
		End Set
	End Property
	Private _code As Long

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property bfid() As Global.System.Nullable(Of Long)
		Get
			Return Me._bfid
		End Get
		Set
			Me.ReportPropertyChanging("bfid")
			Me._bfid = StructuralObject.SetValidValue(value)
			Me.ReportPropertyChanged("bfid")
		End Set
	End Property
	Private _bfid As Global.System.Nullable(Of Long)

	<EdmScalarPropertyAttribute(EntityKeyProperty:=false, IsNullable:=true),  _
	 DataMemberAttribute()>  _
    Public Property xml() As String
		Get
			Return Me._xml
		End Get
		Set
			Me.ReportPropertyChanging("xml")
			Me._xml = StructuralObject.SetValidValue(value, true)
			Me.ReportPropertyChanged("xml")
		End Set
	End Property
	Private _xml As String

End Class
