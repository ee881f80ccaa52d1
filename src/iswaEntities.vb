Option Strict On
Option Explicit On

Imports System.Data.EntityClient
Imports System.Data.Objects


''' <summary>
''' Data model context for fonts, symbols, symbol groups, base symbols, parts, code parts and
''' fills. Each set is created on first use and kept for the life of this context, so all reads
''' and adds through one instance share one change tracker.
''' </summary>
Public Class iswaEntities
    Inherits ObjectContext
    
    Private _basesymbols As ObjectSet(Of basesymbol)
    
    Private _font_svg1 As ObjectSet(Of font_svg1)
    
    Private _font_svg1_basefills As ObjectSet(Of font_svg1_basefills)
    
    Private _font_svg1_codeparts As ObjectSet(Of font_svg1_codeparts)
    
    Private _font_svg1_original As ObjectSet(Of font_svg1_original)
    
    Private _font_svg1_parts As ObjectSet(Of font_svg1_parts)
    
    Private _font_svg1_symbols As ObjectSet(Of font_svg1_symbols)
    
    Private _symbols As ObjectSet(Of symbol)
    
    Private _symbolgroups As ObjectSet(Of symbolgroup)
    
    Private _font_svg1_bfp As ObjectSet(Of font_svg1_bfp)
    
    '''<summary>
    '''Initializes a new iswaEntities object using the connection string found in the 'iswaEntities' section of the application configuration file.
    '''</summary>
    Public Sub New()
        ' "name=iswaEntities" reads the connection string named iswaEntities from the
        ' configuration file. The second argument must match the entity container name in the
        ' model, or set names like "symbols" will not resolve.
        MyBase.New("name=iswaEntities", "iswaEntities")
        ' Lazy loading is switched on in every constructor, so navigation properties query the
        ' database on first access. That only works while this context is still open, and each
        ' access can cost a round trip.
        Me.ContextOptions.LazyLoadingEnabled = true
    End Sub
    
    '''<summary>
    '''Initializes a new iswaEntities object using the connection string provided.
    '''</summary>
    '''<param name="connectionString">A valid connection string appropriate for the currently configured Entity Framework provider.</param>
    Public Sub New(ByVal connectionString As String)
        ' The string must be a full entity connection string including the model metadata, not
        ' a bare database connection string.
        MyBase.New(connectionString, "iswaEntities")
        Me.ContextOptions.LazyLoadingEnabled = true
    End Sub
    
    '''<summary>
    '''Initializes a new iswaEntities object using the connection provided.
    '''</summary>
    '''<param name="connection">A valid connection to the underlying provider.</param>
    Public Sub New(ByVal connection As EntityConnection)
        ' The container name stays fixed whatever connection is given, so the connection's
        ' metadata must describe the same model.
        MyBase.New(connection, "iswaEntities")
        Me.ContextOptions.LazyLoadingEnabled = true
    End Sub
    
    Public ReadOnly Property basesymbols() As ObjectSet(Of basesymbol)
        Get
            ' Created only on first access; later calls return the cached set, so the check
            ' costs nothing after that.
            If (Me._basesymbols Is Nothing) Then
                ' The string must match the entity set name in the model exactly, or
                ' CreateObjectSet throws. The same rule holds for every set property below.
                Me._basesymbols = MyBase.CreateObjectSet(Of basesymbol)("basesymbols")
            End If
            Return Me._basesymbols
        End Get
    End Property
    
    Public ReadOnly Property font_svg1() As ObjectSet(Of font_svg1)
        Get
            If (Me._font_svg1 Is Nothing) Then
                Me._font_svg1 = MyBase.CreateObjectSet(Of font_svg1)("font_svg1")
            End If
            Return Me._font_svg1
        End Get
    End Property
    
    Public ReadOnly Property font_svg1_basefills() As ObjectSet(Of font_svg1_basefills)
        Get
            If (Me._font_svg1_basefills Is Nothing) Then
                Me._font_svg1_basefills = MyBase.CreateObjectSet(Of font_svg1_basefills)("font_svg1_basefills")
            End If
            Return Me._font_svg1_basefills
        End Get
    End Property
    
    Public ReadOnly Property font_svg1_codeparts() As ObjectSet(Of font_svg1_codeparts)
        Get
            If (Me._font_svg1_codeparts Is Nothing) Then
                Me._font_svg1_codeparts = MyBase.CreateObjectSet(Of font_svg1_codeparts)("font_svg1_codeparts")
            End If
            Return Me._font_svg1_codeparts
        End Get
    End Property
    
    Public ReadOnly Property font_svg1_original() As ObjectSet(Of font_svg1_original)
        Get
            If (Me._font_svg1_original Is Nothing) Then
                Me._font_svg1_original = MyBase.CreateObjectSet(Of font_svg1_original)("font_svg1_original")
            End If
            Return Me._font_svg1_original
        End Get
    End Property
    
    Public ReadOnly Property font_svg1_parts() As ObjectSet(Of font_svg1_parts)
        Get
            If (Me._font_svg1_parts Is Nothing) Then
                Me._font_svg1_parts = MyBase.CreateObjectSet(Of font_svg1_parts)("font_svg1_parts")
            End If
            Return Me._font_svg1_parts
        End Get
    End Property
    
    Public ReadOnly Property font_svg1_symbols() As ObjectSet(Of font_svg1_symbols)
        Get
            If (Me._font_svg1_symbols Is Nothing) Then
                Me._font_svg1_symbols = MyBase.CreateObjectSet(Of font_svg1_symbols)("font_svg1_symbols")
            End If
            Return Me._font_svg1_symbols
        End Get
    End Property
    
    Public ReadOnly Property symbols() As ObjectSet(Of symbol)
        Get
            If (Me._symbols Is Nothing) Then
                Me._symbols = MyBase.CreateObjectSet(Of symbol)("symbols")
            End If
            Return Me._symbols
        End Get
    End Property
    
    Public ReadOnly Property symbolgroups() As ObjectSet(Of symbolgroup)
        Get
            If (Me._symbolgroups Is Nothing) Then
                Me._symbolgroups = MyBase.CreateObjectSet(Of symbolgroup)("symbolgroups")
            End If
            Return Me._symbolgroups
        End Get
    End Property
    
    Public ReadOnly Property font_svg1_bfp() As ObjectSet(Of font_svg1_bfp)
        Get
            If (Me._font_svg1_bfp Is Nothing) Then
                ' Follows the same first-use caching as the other sets, even though this set
                ' is declared last.
                Me._font_svg1_bfp = MyBase.CreateObjectSet(Of font_svg1_bfp)("font_svg1_bfp")
            End If
            Return Me._font_svg1_bfp
        End Get
    End Property
    
    '''<summary>
    '''Adds a new basesymbol object to the basesymbols ObjectSet.
    '''</summary>
    Public Sub AddTobasesymbols(ByVal basesymbol As basesymbol)
        ' Marks the entity as Added in this context only; no row is written until SaveChanges
        ' is called. The set name must match the one the basesymbols property uses.
        MyBase.AddObject("basesymbols", basesymbol)
    End Sub
    
    '''<summary>
    '''Adds a new font_svg1 object to the font_svg1 ObjectSet.
    '''</summary>
    Public Sub AddTofont_svg1(ByVal font_svg1 As font_svg1)
        MyBase.AddObject("font_svg1", font_svg1)
    End Sub
    
    '''<summary>
    '''Adds a new font_svg1_basefills object to the font_svg1_basefills ObjectSet.
    '''</summary>
    Public Sub AddTofont_svg1_basefills(ByVal font_svg1_basefills As font_svg1_basefills)
        MyBase.AddObject("font_svg1_basefills", font_svg1_basefills)
    End Sub
    
    '''<summary>
    '''Adds a new font_svg1_codeparts object to the font_svg1_codeparts ObjectSet.
    '''</summary>
    Public Sub AddTofont_svg1_codeparts(ByVal font_svg1_codeparts As font_svg1_codeparts)
        MyBase.AddObject("font_svg1_codeparts", font_svg1_codeparts)
    End Sub
    
    '''<summary>
    '''Adds a new font_svg1_original object to the font_svg1_original ObjectSet.
    '''</summary>
    Public Sub AddTofont_svg1_original(ByVal font_svg1_original As font_svg1_original)
        MyBase.AddObject("font_svg1_original", font_svg1_original)
    End Sub
    
    '''<summary>
    '''Adds a new font_svg1_parts object to the font_svg1_parts ObjectSet.
    '''</summary>
    Public Sub AddTofont_svg1_parts(ByVal font_svg1_parts As font_svg1_parts)
        MyBase.AddObject("font_svg1_parts", font_svg1_parts)
    End Sub
    
    '''<summary>
    '''Adds a new font_svg1_symbols object to the font_svg1_symbols ObjectSet.
    '''</summary>
    Public Sub AddTofont_svg1_symbols(ByVal font_svg1_symbols As font_svg1_symbols)
        MyBase.AddObject("font_svg1_symbols", font_svg1_symbols)
    End Sub
    
    '''<summary>
    '''Adds a new symbol object to the symbols ObjectSet.
    '''</summary>
    Public Sub AddTosymbols(ByVal symbol As symbol)
        MyBase.AddObject("symbols", symbol)
    End Sub
    
    '''<summary>
    '''Adds a new symbolgroup object to the symbolgroups ObjectSet.
    '''</summary>
    Public Sub AddTosymbolgroups(ByVal symbolgroup As symbolgroup)
        MyBase.AddObject("symbolgroups", symbolgroup)
    End Sub
    
    '''<summary>
    '''Adds a new font_svg1_bfp object to the font_svg1_bfp ObjectSet.
    '''</summary>
    Public Sub AddTofont_svg1_bfp(ByVal font_svg1_bfp As font_svg1_bfp)
        MyBase.AddObject("font_svg1_bfp", font_svg1_bfp)
    End Sub
End Class
