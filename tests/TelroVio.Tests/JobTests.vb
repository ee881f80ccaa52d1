''' <summary>
''' One test a job of the Refactor window (see README.md), each in its own folder and database.
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' Markup with ' for ", so that the glyphs and pages below stay readable.
    ''' </summary>
    Private Shared Function Q(Text As String) As String
        ' Every ' becomes a double quote, so no literal apostrophe can be written through Q; none
        ' of the markup in these tests needs one.
        Return Text.Replace("'", """")
    End Function

    ' Code 1 shares its first part with code 2 and its base fill with code 3.
    Private Shared ReadOnly Glyphs As String() = {
        Q("<g id='g1'><g transform='translate(10 10)'><path d='M0 0L10 0L10 10Z' fill='#000000'/><path d='M5 5L8 5L8 8Z' fill='#ffffff'/></g></g>"),
        Q("<g id='g2'><g transform='translate(20 0)'><path d='M0 0L10 0L10 10Z' fill='#000000'/><path d='M1 1L2 2Z' fill='#000000'/></g></g>"),
        Q("<g id='g3' transform='scale(-1,1)'><g transform='translate(10 10)'><path d='M0 0L10 0L10 10Z' fill='#000000'/><path d='M5 5L8 5L8 8Z' fill='#ffffff'/></g></g>")}

    ' The definitions that the refactored glyphs are made of, expanded.
    Private Shared ReadOnly P1_1 As String = Q("<path d='M0 0L10 0L10 10Z' class='nb' id='p1_1' />")
    ''' <summary>
    ''' Each part is named after the first code that brings it plus its position there; fill #ffffff
    ''' turns into class nw and #000000 into class nb.
    ''' </summary>
    Private Shared ReadOnly P1_2 As String = Q("<path d='M5 5L8 5L8 8Z' class='nw' id='p1_2' />")
    ''' <summary>
    ''' The first path of code 2 equals p1_1, so only its second path becomes a new part, named
    ''' after code 2.
    ''' </summary>
    Private Shared ReadOnly P2_2 As String = Q("<path d='M1 1L2 2Z' class='nb' id='p2_2' />")
    Private Shared ReadOnly B1 As String = Q("<g transform='translate(10 10)' id='b1'><use xlink:href='#p1_1' /><use xlink:href='#p1_2' /></g>")
    ''' <summary>
    ''' Code 2 has its own translate, so it gets a second base fill even though it reuses p1_1.
    ''' </summary>
    Private Shared ReadOnly B2 As String = Q("<g transform='translate(20 0)' id='b2'><use xlink:href='#p1_1' /><use xlink:href='#p2_2' /></g>")
    Private Shared ReadOnly C1 As String = Q("<g id='c1'><use xlink:href='#b1' /></g>")
    Private Shared ReadOnly C2 As String = Q("<g id='c2'><use xlink:href='#b2' /></g>")
    ''' <summary>
    ''' Code 3 differs from code 1 only in its outer scale, so its symbol keeps that transform and
    ''' reuses b1 instead of adding a base fill.
    ''' </summary>
    Private Shared ReadOnly C3 As String = Q("<g transform='scale(-1,1)' id='c3'><use xlink:href='#b1' /></g>")

    <Fact>
    Public Sub StartOpensTheWindowAndKeepsRunning()
        ' The process inherits the current folder that Workspace set, so the program sees the
        ' prepared iswa.sqlite3.
        Using Work As New Workspace(Glyphs), Program = Diagnostics.Process.Start("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TelroVio.exe") & """")
            ' WaitForExit returns False when the program is still running after 5000 ms, so this
            ' fails if it exits or crashes on start.
            Assert.False(Program.WaitForExit(5000))
            ' Stopping it here comes before Using disposes the process and then the workspace,
            ' which deletes the folder.
            Program.Kill()
        End Using
    End Sub

    <Fact>
    Public Sub RefactorSplitsTheGlyphsStoresThemShortenedAndWritesTheTestPage()
        Using Work As New Workspace(Glyphs)
            Assert.Equal("Finished", Work.Press("btnRefactor"))
            ' Stored part xml is shortened: compared with P1_1, the path opening and the class
            ' prefix are replaced by short tokens ending in a semicolon.
            Assert.Equal({Q("1|i;0 0L10 0L10 10Z'k;b' id='p1_1' />"), Q("1|i;5 5L8 5L8 8Z'k;w' id='p1_2' />"), Q("2|i;1 1L2 2Z'k;b' id='p2_2' />")},
                         Work.Rows("SELECT code, xml FROM font_svg1_parts ORDER BY partid"))
            ' Part 1 is stored once yet linked to all three codes; code 3 gets the same parts as
            ' code 1.
            Assert.Equal({"1|1", "1|2", "2|1", "2|3", "3|1", "3|2"}, Work.Rows("SELECT code, partid FROM font_svg1_codeparts ORDER BY codepartsid"))
            Assert.Equal({Q("1|a;10 10)' id='b1'f;p1_1' /f;p1_2q;"), Q("2|a;20 0)' id='b2'f;p1_1' /f;p2_2q;")},
                         Work.Rows("SELECT bfid, xml FROM font_svg1_basefills ORDER BY bfid"))
            ' The base fill links repeat the part lists of codes 1 and 2, since code 3 has no base
            ' fill of its own.
            Assert.Equal({"1|1", "1|2", "2|1", "2|3"}, Work.Rows("SELECT bfid, partid FROM font_svg1_bfp ORDER BY bfpid"))
            ' Symbol 3 points at base fill 1, the one shared with code 1.
            Assert.Equal({Q("1|1|<g id='c1'f;b1q;"), Q("2|2|<g id='c2'f;b2q;"), Q("3|1|d;(-1,1)' id='c3'f;b1q;")},
                         Work.Rows("SELECT code, bfid, xml FROM font_svg1_symbols ORDER BY code"))
            ' Each stored glyph is reduced to a single use tag on its symbol.
            Assert.Equal({Q("<use xlink:href='#c1' />"), Q("<use xlink:href='#c2' />"), Q("<use xlink:href='#c3' />")},
                         Work.Rows("SELECT glyph FROM font_svg1 ORDER BY code"))
            Dim Page = File.ReadAllText("test.svg")
            ' Defs list parts, then base fills, then symbols; each row puts the original glyph at
            ' x 0 and its use tag at x 50, with y = 50 × code.
            Assert.Contains("</style>" & P1_1 & P1_2 & P2_2 & B1 & B2 & C1 & C2 & C3 & "</defs> " &
                            Q("<g transform='translate(0 50)'>") & Glyphs(0) & Q("</g><use xlink:href='#c1' transform='translate(50 50)'/>"), Page)
            Assert.Contains(Q("<g transform='translate(0 150)'>") & Glyphs(2) & Q("</g><use xlink:href='#c3' transform='translate(50 150)'/></svg>"), Page)
            ' Pressed again, it starts anew from font_svg1_original.
            Assert.Equal("Finished", Work.Press("btnRefactor"))
            ' A second run leaves an identical page, so refactored rows don't pile up.
            Assert.Equal(Page, File.ReadAllText("test.svg"))
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesEachStoredXmlOnALine()
        Using Work As New Workspace(Glyphs)
            Work.Press("btnRefactor")
            Assert.Equal("Finished", Work.Press("BtnExport"))
            For Each Table In {"parts", "basefills", "symbols"}
                ' The queries have no ORDER BY, so each file must follow the table's own row
                ' order.
                Assert.Equal(Work.Rows("SELECT xml FROM font_svg1_" & Table), File.ReadAllLines(Table & ".csv"))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub GetSymbolsOfARangeWritesWhatTheyUseOnceAndAUseTagACode()
        Using Work As New Workspace(Glyphs)
            Work.Press("btnRefactor")
            Work.Enter("TBFrom", "2")
            Work.Enter("TBTo", "3")
            Assert.Equal("Finished", Work.Press("BtnGetSymbols"))
            ' Codes 2 and 3 need p1_2 and b1 through c3, but c1 is left out; use tags step down 50
            ' from y 0.
            Assert.Contains("</style>" & P1_1 & P1_2 & P2_2 & B1 & B2 & C2 & C3 & "</defs> " &
                            Q("<use xlink:href='#c2' transform='translate(50 0)'/><use xlink:href='#c3' transform='translate(50 50)'/></svg>"),
                            File.ReadAllText("Symbols 2 - 3.svg"))
        End Using
    End Sub

    <Fact>
    Public Sub GetSymbolsWithAFromCodeThatIsNoNumberWritesNoFileAndLeavesTheDatabaseFree()
        Using Work As New Workspace(Glyphs)
            Work.Press("btnRefactor")
            Work.Enter("TBFrom", "x")
            Assert.Equal("From Code and To Code must be Integers", Work.Press("BtnGetSymbols"))
            ' A failed parse must leave no output file behind.
            Assert.Empty(Directory.GetFiles(".", "Symbols*"))
            Work.Enter("TBFrom", "1")
            Assert.Equal("Finished", Work.Press("BtnGetSymbols"))
            ' TBTo was never set, so the file name shows the window's own To value, 96.
            Assert.True(File.Exists("Symbols 1 - 96.svg"))
        End Using
    End Sub

    <Fact>
    Public Sub GetSymbolsOfCodesWritesWhatTheyUseAndAUseTagAnItem()
        Using Work As New Workspace(Glyphs)
            Work.Press("btnRefactor")
            Work.Enter("TBCodes", "3,x,1")
            Assert.Equal("Finished", Work.Press("BtnGetSymbolsArray"))
            ' The x becomes code 0, placed last; it gets a use tag on c0 but no definition.
            Assert.Contains("</style>" & P1_1 & P1_2 & B1 & C1 & C3 & "</defs> " &
                            Q("<use xlink:href='#c3' transform='translate(50 0)'/><use xlink:href='#c1' transform='translate(50 50)'/><use xlink:href='#c0' transform='translate(50 100)'/></svg>"),
                            File.ReadAllText("Symbols 3,1,0.svg"))
        End Using
    End Sub

    <Fact>
    Public Sub ShowPartsWritesEveryPartsElement()
        Using Work As New Workspace(Glyphs)
            Work.Press("btnRefactor")
            Assert.Equal("Finished", Work.Press("BtnParts"))
            ' Each part sits in its own group, 50 below the previous, starting at y 50.
            Assert.Contains("</defs> " & Q("<g transform='translate(50 50)'>") & P1_1 & Q("</g><g transform='translate(50 100)'>") & P1_2 &
                            Q("</g><g transform='translate(50 150)'>") & P2_2 & "</g></svg>", File.ReadAllText("Parts.svg"))
        End Using
    End Sub
End Class
