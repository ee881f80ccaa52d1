' Rebuilds a table of SVG glyphs into reusable pieces and writes SVG files to check the result.
' The refactor button restores font_svg1 from font_svg1_original and then runs three passes over
' the same code-ordered rows. The parts pass cuts the innermost group of each glyph into parts and
' replaces them with use tags. The base-fill pass turns each resulting group of use tags into a
' shared base fill, and the symbol pass stores the whole glyph as a symbol, leaving only a use tag
' in font_svg1. Each pass reads what the previous one saved, so the order is fixed; the other
' buttons export the stored XML or assemble defs from parts, base fills and symbols, expanding
' rows shortened by Shorten with Lengthen.
Imports System.Xml
Imports System.IO
Imports System.Text

''' <summary>
''' Static locals in AddtoParts, AddtoCodeParts, AddtoBFParts, Shorten and Lengthen live as long as
''' the form instance, so their counters keep counting across button clicks.
''' </summary>
Public Class Refactor

    ''' <summary>
    ''' Opening tag wrapped around each stored glyph so its xlink:href attributes have a declared
    ''' prefix and the markup parses as one rooted document. After parsing, InnerXml writes the root
    ''' back as &lt;svg xmlns:xlink="..."&gt; with a single space, the exact text removeSVGTag
    ''' strips, so the extra spaces here do not matter.
    ''' </summary>
    Dim SVGstring = "<svg   xmlns:xlink=""http://www.w3.org/1999/xlink"">"

#Region "Top level functions"

    'Refactor and make a test page
    Private Sub btnRefactor_Click(sender As Object, e As EventArgs) Handles btnRefactor.Click
        Using context As New iswaEntities
            ' The run covers rows with code >= FromId, at most Qty of them in code order; Tiny
            ' makes the Add* methods store XML run through Shorten, and MakeTestPage expands it
            ' again. Qty also sets the test page height, 50 * 40000 = 2000000.
            Dim FromId As Integer = 1
            Dim Qty As Integer = 40000
            Dim Tiny As Boolean = True
            ' Every run starts from the untouched glyphs in font_svg1_original and empty output
            ' tables, so a second run does not refactor already refactored markup. This happens
            ' before the transaction is begun.
            ResetDatabase(context)
            context.SaveChanges()
            ' BeginTransaction needs an open connection, and the context may not have opened it
            ' yet.
            If context.Connection.State <> ConnectionState.Open Then
                context.Connection.Open()
            End If
            Using Tx = context.Connection.BeginTransaction
                ' The passes must run in this order: RefactorBaseFills keys on the use tags
                ' RefactorParts wrote and reads its font_svg1_codeparts rows, and RefactorSymbols
                ' stores the bfid that RefactorBaseFills set on each row. MakeTestPage then reads
                ' what all three saved.
                RefactorParts(context, FromId, Qty, Tiny)
                RefactorBaseFills(context, FromId, Qty, Tiny)
                RefactorSymbols(context, FromId, Qty, Tiny)
                MakeTestPage(context, "test.svg", FromId, Qty, Tiny)
                context.SaveChanges()
                Tx.Commit()
                MessageBox.Show("Finished")
            End Using
        End Using
    End Sub

    Private Sub ResetDatabase(context As iswaEntities)
        context.ExecuteStoreCommand("DELETE FROM font_svg1")
        context.ExecuteStoreCommand("DELETE FROM font_svg1_symbols")
        context.ExecuteStoreCommand("DELETE FROM font_svg1_parts")
        context.ExecuteStoreCommand("DELETE FROM font_svg1_codeparts")
        context.ExecuteStoreCommand("DELETE FROM font_svg1_basefills")
        context.ExecuteStoreCommand("DELETE FROM font_svg1_bfp")
        ' SELECT *, NULL appends one trailing NULL column, so font_svg1 is expected to have
        ' exactly one more column than font_svg1_original, matched by position.
        context.ExecuteStoreCommand("INSERT INTO font_svg1 SELECT *, NULL FROM font_svg1_original")
    End Sub

    ''' <summary>
    ''' Builds a fresh name table for each XmlDocument; the svg and xlink namespace strings are
    ''' entered into it through the namespace manager. Resolving the xlink prefix while parsing
    ''' still relies on the xmlns:xlink declaration in SVGstring.
    ''' </summary>
    Private Function SVGNameTable() As System.Xml.NameTable
        Dim NameTable As New System.Xml.NameTable
        Dim NSManager As New XmlNamespaceManager(NameTable)
        NSManager.AddNamespace("xmlns:svg", "http://www.w3.org/2000/svg")
        NSManager.AddNamespace("xmlns:xlink", "http://www.w3.org/1999/xlink")
        Return NameTable
    End Function

    'Enumerates throught the font_svg1 table, extracts the parts from the svg doc

    Private Sub RefactorParts(context As iswaEntities, FromId As Integer, Qty As Integer, Tiny As Boolean)
        'Extract parts from each glyph
        Dim stringcount As Integer = 0

        Dim glyphstring As New StringBuilder
        ' The builder and document are reused for every row; each row overwrites InnerXml and
        ' clears the builder.
        Dim xmldoc As New XmlDocument(SVGNameTable)
        ' Maps a part's markup, with its id removed, to its generated name and part id, so an
        ' identical part in a later glyph reuses the first glyph's entry instead of creating a new
        ' row. The map lives for one run only.
        Dim Partsdict = New Dictionary(Of String, Tuple(Of String, Integer))
        For Each glyphrow In GetRowstoRefactor(context, FromId, Qty)
            xmldoc.InnerXml = SVGstring _
                            & FilltoClass(glyphrow.glyph) _
                            & "</svg>"
            ' Numbers the parts within one glyph from 1; the number is used only to name new
            ' parts.
            stringcount = 0
            ' Parts are the child nodes of the innermost g, found by following first children
            ' while any g still lies below.
            Dim mainnode As XmlElement = GetLastGNode(xmldoc.FirstChild)

            glyphstring.Clear()
            For Each partnode As XmlNode In mainnode.ChildNodes
                ' Whitespace nodes are neither parts nor counted.
                If partnode.Name <> "#whitespace" Then
                    stringcount += 1
                    ' The id must go before OuterXml is read, otherwise every part would differ by
                    ' its id and nothing would be shared.
                    removeids(partnode) 'remove all the ids from the part
                    Dim partxml As String = partnode.OuterXml
                    'Add new part to Partsdict if the part is not already in the dictionary
                    Dim PartEntry As Tuple(Of String, Integer) = Nothing
                    If Not Partsdict.TryGetValue(partxml, PartEntry) Then
                        ' A new part is named after the glyph it first appears in, e.g. the third
                        ' part of code 17 is p17_3; a later glyph that reuses it points at p17_3
                        ' too.
                        Dim partstr As String = "p" & glyphrow.code & "_" & stringcount
                        ' AddtoParts gives partnode the new id, but partxml was read before that,
                        ' so the dictionary key stays id-free.
                        Dim newpartid = AddtoParts(context, partnode, partstr, glyphrow.code, Tiny)
                        PartEntry = Tuple.Create(partstr, newpartid)
                        Partsdict.Add(partxml, PartEntry)
                    End If
                    'Add row to font_svg1_codeparts
                    AddtoCodeParts(context, glyphrow.code, PartEntry.Item2)
                    'create id="p1" part of SVG string
                    glyphstring.Append(CreateUseTag(PartEntry.Item1))
                End If
            Next
            'add <use ../> elements which bring in the parts
            mainnode.InnerXml = glyphstring.ToString
            'remove the svg element and replace the fill property by a class
            glyphrow.glyph = removeSVGTag(xmldoc.InnerXml)
        Next
        ' Each Add* call has already saved its row; this save stores the rewritten glyph strings.
        context.SaveChanges()
    End Sub

    Private Sub RefactorBaseFills(context As iswaEntities, FromId As Integer, Qty As Integer, Tiny As Boolean)
        'Get Basefills
        Dim xmldoc As New XmlDocument(SVGNameTable)
        ' Maps the group of use tags left by RefactorParts to a base-fill name and id, so glyphs
        ' built from the same parts in the same order share one base fill.
        Dim Basefilldict = New Dictionary(Of String, Tuple(Of String, Integer))
        For Each glyphrow In GetRowstoRefactor(context, FromId, Qty)
            xmldoc.InnerXml = SVGstring _
                              & FilltoClass(glyphrow.glyph) _
                              & "</svg>"
            ' After RefactorParts this innermost g holds only use tags.
            Dim mainnode As XmlElement = GetLastGNode(xmldoc.FirstChild)
            ' removeids clears only the g's own id; the use tags CreateUseTag wrote carry none.
            removeids(mainnode)
            'Remove xlink:href declaration from the g tag which is the parent 
            Dim basexmlstr As String = "<g>" & mainnode.InnerXml & "</g>"
            basexmlstr = RemoveXlink(basexmlstr)

            Dim basefillentry As Tuple(Of String, Integer) = Nothing
            If Not Basefilldict.TryGetValue(basexmlstr, basefillentry) Then
                'add base fill <g>..</g> to basefill table
                Dim basefillid As String = "b" & glyphrow.code
                Dim newbaseFill = AddtoBaseFills(context, mainnode, basefillid, glyphrow.code, Tiny)
                basefillentry = Tuple.Create(basefillid, newbaseFill.Value)
                'add rows to basefill parts which connect the base fills to the parts
                AddtoBFParts(context, glyphrow.code)
                Basefilldict.Add(basexmlstr, basefillentry)
            End If
            ' Every glyph gets a bfid, including glyphs that reuse another glyph's base fill;
            ' RefactorSymbols reads it from here.
            glyphrow.bfid = basefillentry.Item2
            'Finish refactoring the Font_glyph string
            'Create a new use element for the base fill
            Dim usenode = GetFirstGNode(xmldoc.FirstChild)
            removeattribute(usenode, "id")
            usenode.InnerXml = CreateUseTag(basefillentry.Item1)
            glyphrow.glyph = removeSVGTag(xmldoc.InnerXml)
        Next
        context.SaveChanges()
    End Sub

    Private Sub RefactorSymbols(context As iswaEntities, FromId As Integer, Qty As Integer, Tiny As Boolean)
        'Get Symbols 

        Dim xmldoc As New XmlDocument(SVGNameTable)
        For Each glyphrow In GetRowstoRefactor(context, FromId, Qty)
            xmldoc.InnerXml = SVGstring _
                              & FilltoClass(glyphrow.glyph) _
                              & "</svg>"
            ' The wrapper element; its first child is the glyph's top element, which becomes the
            ' symbol.
            Dim SVGnode = xmldoc.FirstChild
            removeids(SVGnode)
            ' Symbols are named c plus the code, e.g. c17, the same names the use tags in
            ' MakeTestPage and GetSymbolsDocument point at.
            Dim symbolrowid As String = "c" & glyphrow.code
            Addglyphid(SVGnode.FirstChild, symbolrowid)
            ' The symbol is everything inside the wrapper with the xlink declaration removed, so
            ' it can sit in another document's defs.
            Dim symbolstr As String = RemoveXlink(SVGnode.InnerXml)
            AddtoSymbols(context, symbolstr, symbolrowid, glyphrow.code, glyphrow.bfid, Tiny)
            ' After this pass font_svg1 holds only a reference to the symbol.
            glyphrow.glyph = CreateUseTag(symbolrowid)
        Next
        context.SaveChanges()
    End Sub

    Private Function GetRowstoRefactor(context As iswaEntities, FromID As Integer, Qty As Integer) As IQueryable

        ' Returning the non-generic IQueryable makes each row an Object, so glyph, code and bfid
        ' are bound at run time, and a wrong member name fails only when the loop runs. Each pass
        ' re-runs this query, and since each pass saved its changes, it sees the previous pass's
        ' edits. The rows are taken in code order, so every pass takes the same rows.
        Return context.font_svg1.Where(Function(x) x.code >= FromID).OrderBy(Function(x) x.code).Take(Qty)
    End Function

#End Region

    Private Function FilltoClass(ByVal Str As String) As String
        ' Only these two exact lowercase spellings become the classes nb and nw, which the test
        ' pages' style sheet colours black and white; any other fill is left as it is.
        Return Str.Replace("fill=""#000000""", "class=""nb""").Replace("fill=""#ffffff""", "class=""nw""")
    End Function

    Private Function RemoveXlink(ByVal Str As String) As String
        ' Strips the xlink namespace declaration that serialized fragments can carry, leading
        ' space included; the stored markup then relies on the declaration of the document it ends
        ' up in.
        Return Str.Replace(" xmlns:xlink=""http://www.w3.org/1999/xlink""", "")
    End Function

    ''' <summary>
    ''' Only the node's own id attribute is removed; descendants keep theirs.
    ''' </summary>
    Private Function removeids(ByVal node As XmlNode) As String
        'Removes IDS added by fontForge SVG export
        removeattribute(node, "id")
        Return node.InnerXml
    End Function


    Private Sub removeattribute(ByVal node As XmlNode, ByVal attrb As String)

        ' Text and whitespace nodes have no attribute collection, hence the Nothing check; a
        ' missing attribute is left as is.
        If node.Attributes IsNot Nothing Then
            node.Attributes.RemoveNamedItem(attrb)
        End If

    End Sub

    ''' <summary>
    ''' Creates a font_svg1_parts row for a new part and returns its part id. The id comes from a
    ''' counter, not the database, rising by one per call from 1; RefactorParts keeps it in its
    ''' dictionary and in font_svg1_codeparts. The node is changed: its xmlns attribute is removed
    ''' and its id set to elementid before the XML is read, so the stored row carries the id the use
    ''' tags point at.
    ''' </summary>
    Private Function AddtoParts(
                            ByVal context As iswaEntities,
                            ByVal node As XmlNode,
                            ByVal elementid As String,
                            ByVal code As Integer,
                            ByVal Tiny As Boolean) As Integer

        Static partcounter As Integer = 0

        Dim partstable = context.font_svg1_parts
        partcounter += 1
        Dim newrow = partstable.CreateObject
        removeattribute(node, "xmlns")
        newrow.partid = partcounter
        Addglyphid(node, elementid)
        If Tiny Then
            newrow.xml = Shorten(node.OuterXml)
        Else
            newrow.xml = node.OuterXml
        End If

        newrow.code = code
        partstable.AddObject(newrow)
        context.SaveChanges()
        Return partcounter
    End Function

    ''' <summary>
    ''' Stores the base-fill group under id elementid with bfid set to the glyph code, saves at once
    ''' and returns that code. The xmlns attribute is removed from the node's parent, while the id
    ''' goes on the node itself.
    ''' </summary>
    Private Function AddtoBaseFills(
                              ByVal context As iswaEntities,
                              ByVal node As XmlNode,
                              ByVal elementid As String,
                              ByVal code As Integer,
                              ByVal Tiny As Boolean) As Integer?

        'refactor basefills
        Dim basefillheader = context.font_svg1_basefills
        Dim newbaseFill = basefillheader.CreateObject
        removeattribute(node.ParentNode, "xmlns")
        newbaseFill.bfid = code
        Addglyphid(node, elementid)
        If Tiny Then
            newbaseFill.xml = Shorten(RemoveXlink(node.OuterXml))
        Else
            newbaseFill.xml = RemoveXlink(node.OuterXml)
        End If
        basefillheader.AddObject(newbaseFill)
        context.SaveChanges()
        Return CType(newbaseFill.bfid, Integer)

    End Function

    ''' <summary>
    ''' Records one use of a part in a glyph: a part shared by several glyphs, or used twice in one,
    ''' gets one row per use. codepartsid comes from a counter starting at 1.
    ''' </summary>
    Private Sub AddtoCodeParts(
                            ByVal context As iswaEntities,
                            ByVal code As Integer,
                            ByVal partid As Integer)
        Static codepartcounter As Integer = 0
        Dim codepartsheader = context.font_svg1_codeparts
        codepartcounter += 1
        Dim newcodepart = codepartsheader.CreateObject
        newcodepart.codepartsid = codepartcounter
        newcodepart.code = code
        newcodepart.partid = partid
        codepartsheader.AddObject(newcodepart)
        context.SaveChanges()
    End Sub

    Private Sub AddtoBFParts(
                            ByVal context As iswaEntities,
                            ByVal bfid As Integer)
        ' Copies the part links of the glyph whose code is bfid into font_svg1_bfp under that base
        ' fill id. Distinct compares whole rows, and each codeparts row has its own codepartsid,
        ' so a part used twice in the glyph is linked twice.
        Dim codeparts = From m In context.font_svg1_codeparts
                        Where m.code = bfid Distinct
        Static bfpartid As Integer = 0
        Dim bfparts = context.font_svg1_bfp
        For Each codepart In codeparts
            Dim bfpart = bfparts.CreateObject
            bfpartid += 1
            bfpart.bfpid = bfpartid
            bfpart.bfid = codepart.code
            bfpart.partid = codepart.partid
            bfparts.AddObject(bfpart)
        Next
        context.SaveChanges()
    End Sub

    ''' <summary>
    ''' Adds one symbol row per glyph code; bfid ties it to the base fill whose parts GetDefs
    ''' gathers. Returns the code.
    ''' </summary>
    Private Function AddtoSymbols(ByVal context As iswaEntities,
                                  ByVal symbol As String,
                                  ByVal elementid As String,
                                  ByVal code As Integer,
                                  bfid As Integer, Tiny As Boolean) As Integer?
        Dim symbolheader = context.font_svg1_symbols
        Dim newsymbol = symbolheader.CreateObject
        newsymbol.code = code
        If Tiny Then
            newsymbol.xml = Shorten(symbol)
        Else
            newsymbol.xml = symbol
        End If

        newsymbol.bfid = bfid

        symbolheader.AddObject(newsymbol)
        context.SaveChanges()
        Return CType(newsymbol.code, Integer)
    End Function

    ''' <summary>
    ''' Sets or replaces the id attribute of node with elementid; an id already present is
    ''' overwritten.
    ''' </summary>
    Private Sub Addglyphid(ByVal node As XmlNode, ByVal elementid As String)
        Dim doc As XmlDocument = New XmlDocument(SVGNameTable)
        'Create an an id attribute
        Dim newAtt As XmlNode = doc.CreateNode(XmlNodeType.Attribute, "id", Nothing)
        'Set attribute value 
        newAtt.Value = elementid

        'set SVG_element's attribute value 
        node.Attributes.SetNamedItem(newAtt)

    End Sub

    ''' <summary>
    ''' Builds a reference such as &lt;use xlink:href="#p17_3" /&gt;; the xlink prefix resolves only
    ''' inside a document that declares it, such as the SVGstring wrapper or the test pages' root.
    ''' </summary>
    Private Function CreateUseTag(ByVal glyphid As String) As String
        Return "<use xlink:href=""#" & glyphid & """ />"
    End Function

    ''' <summary>
    ''' E.g. svg &gt; g &gt; g &gt; (path, path): svg has a g below, so go to its first child; that
    ''' g still has a g below, so go to its first child; that g holds only paths and is returned.
    ''' The descent always takes the first child, whichever child holds the g.
    ''' </summary>
    Private Overloads Function GetLastGNode(ByVal xmlglyph As XmlElement) As XmlElement
        'Keep going down the xmlglyph until a g is found without any more g's below it
        If xmlglyph.HasChildNodes AndAlso ContainsGNode(xmlglyph.ChildNodes) Then
            Return GetLastGNode(xmlglyph.FirstChild)
        Else
            Return xmlglyph
        End If
    End Function

    ''' <summary>
    ''' Returns the first g met while following first children, e.g. svg &gt; g &gt; g returns the
    ''' outer g. Recursion stops only when such a g is found.
    ''' </summary>
    Private Overloads Function GetFirstGNode(ByVal xmlglyph As XmlElement) As XmlElement
        'Keep going down the xmlglyph while the firstNode children is a g 
        If xmlglyph.HasChildNodes AndAlso xmlglyph.FirstChild.Name = "g" Then
            Return xmlglyph.FirstChild
        Else
            Return GetFirstGNode(xmlglyph.FirstChild)
        End If
    End Function

    ''' <summary>
    ''' Depth-first search of the whole subtree: true as soon as an element named g appears at any
    ''' depth, false for an empty list.
    ''' </summary>
    Private Function ContainsGNode(ByVal xmlNodeList As XmlNodeList) As Boolean
        For Each node As XmlNode In xmlNodeList
            If node.Name = "g" OrElse ContainsGNode(node.ChildNodes) Then Return True
        Next
        Return False
    End Function

    Private Function removeSVGTag(str As String) As String
        ' Plain text replacement, so the opening tag is removed only in the exact serialized form
        ' of SVGstring, while every </svg> in the string is removed.
        Return str.Replace("<svg xmlns:xlink=""http://www.w3.org/1999/xlink"">", "").Replace("</svg>", "")
    End Function

    ''' <summary>
    ''' Writes an SVG that shows, per row, the original glyph next to the refactored symbol. The
    ''' defs element gets the style sheet, then the parts, base fills and symbols from GetDefs, then
    ''' it is closed; the drawing follows and the root closes last, so the write order below must
    ''' match.
    ''' </summary>
    Private Sub MakeTestPage(context As iswaEntities, Filename As String, FromId As Integer, Qty As Integer, Tiny As Boolean)

        Dim DefsText As New StringBuilder
        Dim LastId As Integer
        Dim MainDocText As New StringBuilder
        Dim HeaderText As StringBuilder = New StringBuilder
        HeaderText.Append("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""no""?> ")
        HeaderText.Append("<svg ")
        HeaderText.Append("xmlns:svg = ""http://www.w3.org/2000/svg"" ")
        HeaderText.Append("xmlns = ""http://www.w3.org/2000/svg"" ")
        HeaderText.Append("xmlns:xlink = ""http://www.w3.org/1999/xlink"" ")
        HeaderText.Append("width = ""100"" ")
        HeaderText.Append("height = """)
        ' Each row takes 50 units of height, counted from Qty even if fewer rows exist.
        HeaderText.Append(50 * Qty)
        HeaderText.Append(""" ")
        HeaderText.Append("id = ""svg2"" ")
        HeaderText.Append("> ")
        HeaderText.Append("<defs id=""defs4""> ")
        ' &pnd; is replaced by # to form the CSS id selectors; .nb and .nw give the classes
        ' FilltoClass produced their black and white fills.
        HeaderText.Append("<style type=""text/css""> <![CDATA[&pnd;myshape { fill: green; stroke: blue; stroke-width: 3 } .nw {fill: white; } .nb {fill: black ; } &pnd;thisshape .nw { fill: green; stroke: purple; }  &pnd;thisshape .nb { fill: pink; stroke: blue; } ]]> </style>".Replace("&pnd;", "#"))
        Dim HeaderDefsText = New StringBuilder
        HeaderDefsText.Append("</defs> ")

        Dim TailDocText As New StringBuilder
        TailDocText.Append("</svg> ")
        ' LastId bounds the code range to the rows the passes covered, because codes need not be
        ' consecutive.
        LastId = GetLastId(context, FromId, Qty)
        GetDefs(context, DefsText, FromId, LastId, Tiny)

        GetMainDocument(context, MainDocText, FromId, LastId)

        ' The file name is relative, so the file is written to the process's working directory.
        Using FileWriter As New StreamWriter(Filename)
            FileWriter.Write(HeaderText.ToString)

            FileWriter.Write(DefsText.ToString)
            FileWriter.Write(HeaderDefsText.ToString)
            FileWriter.Write(MainDocText.ToString)
            FileWriter.Write(TailDocText.ToString)
        End Using

    End Sub

    Private Sub GetMainDocument(context As iswaEntities, MainDocument As StringBuilder, FromId As Integer, LastId As Integer)

        ' Original glyphs in the range, limited to codes that still exist in font_svg1.
        Dim IDList = (From font1 In context.font_svg1_original
                    Where font1.code >= FromId AndAlso font1.code <= LastId
                    Join second In context.font_svg1
                    On font1.code Equals second.code
                    Select New With {Key .fontglyph = font1.glyph, Key .code = font1.code})

        Dim counter As Integer = 0
        For Each GlyphRow In IDList
            counter += 1
            ' Row n is drawn at y = 50n, starting at 50: the original markup inside a translated g
            ' at x 0, and the use of c{code} at x 50. E.g. the third row puts the original at
            ' (0,150) and its symbol at (50,150), side by side.
            MainDocument.Append("<g transform=""translate(")
            MainDocument.Append(0)
            MainDocument.Append(" ")
            MainDocument.Append(counter * 50)
            MainDocument.Append(")"">")
            MainDocument.Append(GlyphRow.fontglyph)
            MainDocument.Append("</g>")
            MainDocument.Append("<use xlink:href=""&pnd;".Replace("&pnd;", "#"))
            MainDocument.Append("c")

            MainDocument.Append(GlyphRow.code)
            MainDocument.Append(""" transform=""translate(")
            MainDocument.Append(50)
            MainDocument.Append(" ")
            MainDocument.Append(counter * 50)
            MainDocument.Append(")""/>")
        Next
    End Sub

    Private Function GetLastId(context As iswaEntities, FromId As Integer, Qty As Integer) As Integer
        ' Last throws InvalidOperationException when no row has code >= FromId. The filter, order and
        ' Take match GetRowstoRefactor so the test page covers the refactored rows.
        Return context.font_svg1.Where(Function(x) x.code >= FromId).OrderBy(Function(x) x.code).Take(Qty).ToList.Last.code
    End Function

    Private Sub GetDefs(context As iswaEntities, DefsText As StringBuilder, FromCode As Integer, ToCode As Integer, Tiny As Boolean)
        ' Range form: symbol rows with FromCode <= code <= ToCode.
        GetDefs(context, DefsText, context.font_svg1_symbols.Where(Function(x) x.code >= FromCode AndAlso x.code <= ToCode), Tiny)
    End Sub

    Private Sub GetDefs(context As iswaEntities, DefsText As StringBuilder, Codes As Integer(), Tiny As Boolean)
        ' List form: the codes are widened to Long for the Contains comparison with x.code; a
        ' repeated code still matches each row once.
        Dim CodeList = Codes.Select(Function(x) CLng(x)).ToList
        GetDefs(context, DefsText, context.font_svg1_symbols.Where(Function(x) CodeList.Contains(x.code)), Tiny)
    End Sub

    ''' <summary>
    ''' Appends the definitions that the symbols' "#c{code}" use tags need, each once: the parts
    ''' that font_svg1_bfp links to their base fills, the base fills, then the symbols.
    ''' </summary>
    Private Sub GetDefs(context As iswaEntities, DefsText As StringBuilder, Symbols As IQueryable(Of font_svg1_symbols), Tiny As Boolean)
        ' Read once, because the rows are used both for their bfids and for their xml.
        Dim SymbolRows = Symbols.ToList
        Dim BfIds = New HashSet(Of Long?)(From symbol In SymbolRows Select symbol.bfid)
        ' font_svg1_bfp, font_svg1_parts and font_svg1_basefills are read in full and filtered in
        ' memory against these sets, so each part and base fill is written once even when many
        ' symbols share it.
        Dim PartIds = New HashSet(Of Long?)(From bfp In context.font_svg1_bfp.AsEnumerable
                                            Where BfIds.Contains(bfp.bfid) Select bfp.partid)
        ' Parts come first, then base fills, then symbols, so each definition precedes the ones
        ' that reference it.
        For Each Definition In (From part In context.font_svg1_parts.AsEnumerable
                                Where PartIds.Contains(part.partid) Select part.xml) _
                        .Concat(From basefill In context.font_svg1_basefills.AsEnumerable
                                Where BfIds.Contains(basefill.bfid) Select basefill.xml) _
                        .Concat(From symbol In SymbolRows Select symbol.xml)
            DefsText.Append(Definition)
        Next
        ' The rows were stored shortened when Tiny.
        If Tiny Then
            Lengthen(DefsText)
        End If
    End Sub

#Region "Export DB"
    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click

        Using context As New iswaEntities
            context.SaveChanges()
            If context.Connection.State <> ConnectionState.Open Then
                context.Connection.Open()
            End If
            Using Tx = context.Connection.BeginTransaction
                ' Writes the xml column of the three tables to parts.csv, basefills.csv and
                ' symbols.csv in the working directory, one row per line, as stored, so rows saved
                ' with Tiny stay shortened.
                ExportParts(context)
                ExportBaseFills(context)
                ExportSymbols(context)
                Tx.Commit()
                MessageBox.Show("Finished")
            End Using
        End Using
    End Sub
    Private Sub ExportParts(context As iswaEntities)
        Dim partstable = context.font_svg1_parts
        Dim swriter As New System.IO.StreamWriter("parts.csv")

        ' No ordering is applied, so rows come in whatever order the query returns.
        For Each row In partstable
            swriter.WriteLine(row.xml)
        Next
        swriter.Flush()
        swriter.Close()
    End Sub

    Private Sub ExportBaseFills(context As iswaEntities)
        Dim basefilltable = context.font_svg1_basefills
        Dim swriter As New System.IO.StreamWriter("basefills.csv")

        For Each row In basefilltable
            swriter.WriteLine(row.xml)
        Next
        swriter.Flush()
        swriter.Close()
    End Sub

    Private Sub ExportSymbols(context As iswaEntities)
        Dim symboltable = context.font_svg1_symbols
        Dim sWriter As New System.IO.StreamWriter("symbols.csv")

        For Each row In symboltable
            sWriter.WriteLine(row.xml)
        Next
        sWriter.Flush()
        sWriter.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Pairs of frequent SVG fragments and short tokens for Shorten and Lengthen. When shortening,
    ''' order matters: a longer fragment must come before any shorter one it starts with or
    ''' contains, e.g. &lt;g transform="translate( before &lt;g transform=" and before translate,
    ''' otherwise the shorter match would consume it first. Every token is one letter followed by a
    ''' semicolon.
    ''' </summary>
    Private Function ReplaceList() As List(Of Tuple(Of String, String))

        Dim temp As New List(Of Tuple(Of String, String))

        temp.Add(Tuple.Create("<g transform=""translate(", "a;"))
        temp.Add(Tuple.Create("<path transform=""matrix(", "b;"))
        temp.Add(Tuple.Create("<path transform=""", "c;"))
        temp.Add(Tuple.Create("<g transform=""scale", "d;"))
        temp.Add(Tuple.Create("<g transform=""", "e;"))
        temp.Add(Tuple.Create("><use xlink:href=""#", "f;"))
        temp.Add(Tuple.Create("<rect transform=""", "g;"))
        temp.Add(Tuple.Create("scale(-1,1)"" id=""c", "h;"))
        temp.Add(Tuple.Create("<path d=""M", "i;"))
        temp.Add(Tuple.Create("<path d=""m", "j;"))
        temp.Add(Tuple.Create(" class=""n", "k;"))
        temp.Add(Tuple.Create("translate", "l;"))
        temp.Add(Tuple.Create("<rect x=""", "m;"))
        temp.Add(Tuple.Create("0) rotate(90)", "n;"))
        temp.Add(Tuple.Create("30) rotate(180)", "o;"))
        temp.Add(Tuple.Create("<g id=""b", "p;"))
        temp.Add(Tuple.Create("""" & " /></g>", "q;"))
        temp.Add(Tuple.Create("""" & " width=""", "r;"))
        temp.Add(Tuple.Create("""" & " height=""", "s;"))
        temp.Add(Tuple.Create("rotate", "t;"))

        temp.Add(Tuple.Create("scale(", "u;"))
        temp.Add(Tuple.Create("matrix(", "v;"))

        Return temp
    End Function

    ''' <summary>
    ''' E.g. &lt;g transform="translate(5 5)"&gt;&lt;path d="M1 2" class="nb"/&gt;&lt;/g&gt; becomes
    ''' a;5 5)"&gt;i;1 2"k;b"/&gt;&lt;/g&gt;. The list is built on the first call and the builder is
    ''' reused; replacements is typed Object, so item.item1 is resolved at run time.
    ''' </summary>
    Private Function Shorten(ByVal ToShorten As String) As String

        Static replacements As Object = ReplaceList()
        Static shortenedstring As New StringBuilder

        shortenedstring.Clear()
        shortenedstring.Append(ToShorten)
        For Each item In replacements

            shortenedstring.Replace(item.item1, item.item2)

        Next

        Return shortenedstring.ToString

    End Function

    ''' <summary>
    ''' Applies the pairs token to fragment in list order; the example under Shorten comes back to
    ''' its original markup.
    ''' </summary>
    Private Function Lengthen(ByVal ToLengthen As String) As String
        Static replacements As Object = ReplaceList()
        Static lengthenedstring As New StringBuilder

        lengthenedstring.Clear()
        lengthenedstring.Append(ToLengthen)
        For Each item In replacements
            lengthenedstring.Replace(item.item2, item.item1)
        Next
        Return lengthenedstring.ToString
    End Function
    ''' <summary>
    ''' Expands in place; GetDefs uses it on the whole defs buffer at once.
    ''' </summary>
    Private Sub Lengthen(ByVal SB As StringBuilder)
        Static replacements As Object = ReplaceList()

        For Each item In replacements
            SB.Replace(item.item2, item.item1)
        Next

    End Sub

    'Get all the symbols with svg tage 
    Private Sub BtnGetSymbols_Click(sender As Object, e As EventArgs) Handles BtnGetSymbols.Click
        Using context As New iswaEntities
            If Not context.Connection.State = ConnectionState.Open Then
                context.Connection.Open()
            End If
            Using Tx = context.Connection.BeginTransaction
                ' Both boxes must pass IsNumeric; CType then converts, so a decimal entry is
                ' rounded to an integer.
                If IsNumeric(TBFrom.Text) AndAlso IsNumeric(TBTo.Text) Then
                    Dim FromCode As Integer = CType(TBFrom.Text, Integer)
                    Dim ToCode As Integer = CType(TBTo.Text, Integer)
                    GetSymbols(context, FromCode, ToCode)
                    Tx.Commit()
                    MessageBox.Show("Finished")
                Else
                    Tx.Rollback()
                    MessageBox.Show("From Code and To Code must be Integers")

                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Writes use tags for every code from FromCode to ToCode with their definitions, expanding
    ''' rows that are taken to be stored shortened, since Tiny is passed as True.
    ''' </summary>
    Private Sub GetSymbols(context As iswaEntities, FromCode As Integer, ToCode As Integer)

        Dim DefsText As New StringBuilder
        Dim MainDocText As New StringBuilder
        Dim HeaderText As StringBuilder = New StringBuilder
        HeaderText.Append("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""no""?> ")
        HeaderText.Append("<svg ")
        HeaderText.Append("xmlns:svg = ""http://www.w3.org/2000/svg"" ")
        HeaderText.Append("xmlns = ""http://www.w3.org/2000/svg"" ")
        HeaderText.Append("xmlns:xlink = ""http://www.w3.org/1999/xlink"" ")
        HeaderText.Append("width = ""200"" ")
        HeaderText.Append("height = """)
        ' One 50-unit row per code, e.g. codes 10 to 12 give 3 rows and height 150.
        HeaderText.Append(50 * (ToCode - FromCode + 1))
        HeaderText.Append(""" ")
        HeaderText.Append("id = ""svg2"" ")
        HeaderText.Append("> ")
        HeaderText.Append("<defs id=""defs4""> ")
        HeaderText.Append("<style type=""text/css""> <![CDATA[&pnd;myshape { fill: green; stroke: blue; stroke-width: 3 } .nw {fill: white; } .nb {fill: black ; } &pnd;thisshape .nw { fill: green; stroke: purple; }  &pnd;thisshape .nb { fill: pink; stroke: blue; } ]]> </style>".Replace("&pnd;", "#"))
        Dim HeaderDefsText = New StringBuilder
        HeaderDefsText.Append("</defs> ")

        Dim TailDocText As New StringBuilder
        TailDocText.Append("</svg> ")
        GetDefs(context, DefsText, FromCode, ToCode, True)
        GetSymbolsDocument(context, MainDocText, FromCode, ToCode)

        ' E.g. Symbols 10 - 12.svg in the working directory.
        Using FileWriter As New StreamWriter("Symbols " & FromCode & " - " & ToCode & ".svg")
            FileWriter.Write(HeaderText.ToString)
            FileWriter.Write(DefsText.ToString)
            FileWriter.Write(HeaderDefsText.ToString)
            FileWriter.Write(MainDocText.ToString)
            FileWriter.Write(TailDocText.ToString)
        End Using
    End Sub

    Private Sub GetSymbolsDocument(context As iswaEntities, MainDocument As StringBuilder, FromCode As Integer, ToCode As Integer)

        ' One use tag per code in the range, whether or not a symbol row exists; code i sits at x
        ' 50, y = 50 * (i - FromCode), so the first is at y 0.
        For i = FromCode To ToCode
            MainDocument.Append("<use xlink:href=""&pnd;".Replace("&pnd;", "#"))
            MainDocument.Append("c")

            MainDocument.Append(i)
            MainDocument.Append(""" transform=""translate(")
            MainDocument.Append(50)
            MainDocument.Append(" ")
            MainDocument.Append((i - FromCode) * 50)
            MainDocument.Append(")""/>")
        Next

    End Sub

    Private Sub BtnGetSymbolsArray_Click(sender As Object, e As EventArgs) Handles BtnGetSymbolsArray.Click
        Using context As New iswaEntities
            If Not context.Connection.State = ConnectionState.Open Then
                context.Connection.Open()
            End If
            Using Tx = context.Connection.BeginTransaction
                ' Comma-separated codes; items that fail IsNumeric are not copied, and counter
                ' holds the next slot to fill.
                Dim Codes As String() = TBCodes.Text.Split(","c)
                Dim IntCodes(Codes.Length - 1) As Integer
                Dim counter As Integer = 0
                For Each item In Codes
                    If IsNumeric(item) Then
                        IntCodes(counter) = CType(item, Integer)
                        counter += 1
                    End If

                Next
                GetSymbolsArray(context, IntCodes)
                MessageBox.Show("Finished")
                Tx.Commit()
            End Using
        End Using
    End Sub

    Private Sub GetSymbolsArray(context As iswaEntities, Codes As Integer())

        Dim DefsText As New StringBuilder
        Dim MainDocText As New StringBuilder
        Dim HeaderText As StringBuilder = New StringBuilder
        HeaderText.Append("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""no""?> ")
        HeaderText.Append("<svg ")
        HeaderText.Append("xmlns:svg = ""http://www.w3.org/2000/svg"" ")
        HeaderText.Append("xmlns = ""http://www.w3.org/2000/svg"" ")
        HeaderText.Append("xmlns:xlink = ""http://www.w3.org/1999/xlink"" ")
        HeaderText.Append("width = ""200"" ")
        HeaderText.Append("height = """)
        ' One row per listed code plus one more, e.g. 3 codes give height 200.
        HeaderText.Append(50 * (Codes.Length + 1))
        HeaderText.Append(""" ")
        HeaderText.Append("id = ""svg2"" ")
        HeaderText.Append("> ")
        HeaderText.Append("<defs id=""defs4""> ")
        HeaderText.Append("<style type=""text/css""> <![CDATA[&pnd;myshape { fill: green; stroke: blue; stroke-width: 3 } .nw {fill: white; } .nb {fill: black ; } &pnd;thisshape .nw { fill: green; stroke: purple; }  &pnd;thisshape .nb { fill: pink; stroke: blue; } ]]> </style>".Replace("&pnd;", "#"))
        Dim HeaderDefsText = New StringBuilder
        HeaderDefsText.Append("</defs> ")

        Dim TailDocText As New StringBuilder
        TailDocText.Append("</svg> ")
        GetDefs(context, DefsText, Codes, True)
        GetSymbolsDocument(context, MainDocText, Codes)

        ' E.g. codes 3, 7 and 9 give Symbols 3,7,9.svg.
        Using FileWriter As New StreamWriter("Symbols " & String.Join(Of Integer)(",", Codes) & ".svg")
            FileWriter.Write(HeaderText.ToString)
            FileWriter.Write(DefsText.ToString)
            FileWriter.Write(HeaderDefsText.ToString)
            FileWriter.Write(MainDocText.ToString)
            FileWriter.Write(TailDocText.ToString)
        End Using
    End Sub

    Private Sub GetSymbolsDocument(context As iswaEntities, MainDocument As StringBuilder, Codes As Integer())

        Dim count As Integer = 0
        ' Codes are drawn in the given order, repeats included, at y 0, 50, 100 and so on, while
        ' GetDefs writes each definition only once.
        For Each item In Codes
            count += 1
            MainDocument.Append("<use xlink:href=""&pnd;".Replace("&pnd;", "#"))
            MainDocument.Append("c")

            MainDocument.Append(item)
            MainDocument.Append(""" transform=""translate(")
            MainDocument.Append(50)
            MainDocument.Append(" ")
            MainDocument.Append((count - 1) * 50)
            MainDocument.Append(")""/>")
        Next
    End Sub

    Private Sub BtnParts_Click(sender As Object, e As EventArgs) Handles BtnParts.Click
        Using context As New iswaEntities
            If Not context.Connection.State = ConnectionState.Open Then
                context.Connection.Open()
            End If
            Using Tx = context.Connection.BeginTransaction
                ' Distinct compares whole part rows; both Count below and the loop run this query.
                Dim TheParts = From partstable In context.font_svg1_parts.Distinct
                                Select partstable.xml
                Dim DefsText As New StringBuilder
                Dim MainDocText As New StringBuilder
                Dim HeaderText As StringBuilder = New StringBuilder
                HeaderText.Append("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""no""?> ")
                HeaderText.Append("<svg ")
                HeaderText.Append("xmlns:svg = ""http://www.w3.org/2000/svg"" ")
                HeaderText.Append("xmlns = ""http://www.w3.org/2000/svg"" ")
                HeaderText.Append("xmlns:xlink = ""http://www.w3.org/1999/xlink"" ")
                HeaderText.Append("width = ""100"" ")
                HeaderText.Append("height = """)
                ' One 50-unit row per part.
                HeaderText.Append(50 * TheParts.Count)
                HeaderText.Append(""" ")
                HeaderText.Append("id = ""svg2"" ")
                HeaderText.Append("> ")
                HeaderText.Append("<defs id=""defs4""> ")
                HeaderText.Append("<style type=""text/css""> <![CDATA[&pnd;myshape { fill: green; stroke: blue; stroke-width: 3 } .nw {fill: white; } .nb {fill: black ; } &pnd;thisshape .nw { fill: green; stroke: purple; }  &pnd;thisshape .nb { fill: pink; stroke: blue; } ]]> </style>".Replace("&pnd;", "#"))
                Dim HeaderDefsText = New StringBuilder
                HeaderDefsText.Append("</defs> ")

                Dim TailDocText As New StringBuilder
                TailDocText.Append("</svg> ")
                Dim count As Integer = 0
                ' Each part is expanded and drawn in its own translated g at x 50, starting at y
                ' 50; its markup still carries the part id.
                For Each part In TheParts
                    count += 1
                    MainDocText.Append("<g transform=""translate(")
                    MainDocText.Append(50)
                    MainDocText.Append(" ")
                    MainDocText.Append((count) * 50)
                    MainDocText.Append(")"">")
                    MainDocText.Append(Lengthen(part))
                    MainDocText.Append("</g>")

                Next

                Using FileWriter As New StreamWriter("Parts.svg")
                    FileWriter.Write(HeaderText.ToString)
                    ' DefsText stays empty here, so the defs hold only the style sheet.
                    FileWriter.Write(DefsText.ToString)
                    FileWriter.Write(HeaderDefsText.ToString)
                    FileWriter.Write(MainDocText.ToString)
                    FileWriter.Write(TailDocText.ToString)
                End Using
                MessageBox.Show("Finished")
                Tx.Commit()
            End Using
        End Using
    End Sub
End Class
