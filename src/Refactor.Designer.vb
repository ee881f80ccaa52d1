<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Refactor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnRefactor = New System.Windows.Forms.Button()
        Me.BtnExport = New System.Windows.Forms.Button()
        Me.BtnGetSymbols = New System.Windows.Forms.Button()
        Me.TBFrom = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TBTo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TBCodes = New System.Windows.Forms.TextBox()
        Me.BtnGetSymbolsArray = New System.Windows.Forms.Button()
        Me.BtnParts = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnRefactor
        '
        Me.btnRefactor.Location = New System.Drawing.Point(62, 12)
        Me.btnRefactor.Name = "btnRefactor"
        Me.btnRefactor.Size = New System.Drawing.Size(165, 23)
        Me.btnRefactor.TabIndex = 0
        Me.btnRefactor.Text = "Refactor and make Test.svg"
        Me.btnRefactor.UseVisualStyleBackColor = True
        '
        'BtnExport
        '
        Me.BtnExport.Location = New System.Drawing.Point(62, 41)
        Me.BtnExport.Name = "BtnExport"
        Me.BtnExport.Size = New System.Drawing.Size(165, 23)
        Me.BtnExport.TabIndex = 1
        Me.BtnExport.Text = "Export Table to Text"
        Me.BtnExport.UseVisualStyleBackColor = True
        '
        'BtnGetSymbols
        '
        Me.BtnGetSymbols.Location = New System.Drawing.Point(62, 136)
        Me.BtnGetSymbols.Name = "BtnGetSymbols"
        Me.BtnGetSymbols.Size = New System.Drawing.Size(165, 23)
        Me.BtnGetSymbols.TabIndex = 2
        Me.BtnGetSymbols.Text = "Get symbols"
        Me.BtnGetSymbols.UseVisualStyleBackColor = True
        '
        'TBFrom
        '
        Me.TBFrom.Location = New System.Drawing.Point(101, 110)
        Me.TBFrom.Name = "TBFrom"
        Me.TBFrom.Size = New System.Drawing.Size(40, 20)
        Me.TBFrom.TabIndex = 3
        Me.TBFrom.Text = "1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(37, 114)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "From Code"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(152, 113)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "To Code"
        '
        'TBTo
        '
        Me.TBTo.Location = New System.Drawing.Point(206, 110)
        Me.TBTo.Name = "TBTo"
        Me.TBTo.Size = New System.Drawing.Size(40, 20)
        Me.TBTo.TabIndex = 5
        Me.TBTo.Text = "96"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(37, 189)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Codes"
        '
        'TBCodes
        '
        Me.TBCodes.Location = New System.Drawing.Point(101, 185)
        Me.TBCodes.Name = "TBCodes"
        Me.TBCodes.Size = New System.Drawing.Size(126, 20)
        Me.TBCodes.TabIndex = 8
        Me.TBCodes.Text = "1"
        '
        'BtnGetSymbolsArray
        '
        Me.BtnGetSymbolsArray.Location = New System.Drawing.Point(62, 211)
        Me.BtnGetSymbolsArray.Name = "BtnGetSymbolsArray"
        Me.BtnGetSymbolsArray.Size = New System.Drawing.Size(165, 23)
        Me.BtnGetSymbolsArray.TabIndex = 7
        Me.BtnGetSymbolsArray.Text = "Get symbols"
        Me.BtnGetSymbolsArray.UseVisualStyleBackColor = True
        '
        'BtnParts
        '
        Me.BtnParts.Location = New System.Drawing.Point(62, 262)
        Me.BtnParts.Name = "BtnParts"
        Me.BtnParts.Size = New System.Drawing.Size(165, 23)
        Me.BtnParts.TabIndex = 10
        Me.BtnParts.Text = "Show parts"
        Me.BtnParts.UseVisualStyleBackColor = True
        '
        'Refactor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(315, 337)
        Me.Controls.Add(Me.BtnParts)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TBCodes)
        Me.Controls.Add(Me.BtnGetSymbolsArray)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TBTo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TBFrom)
        Me.Controls.Add(Me.BtnGetSymbols)
        Me.Controls.Add(Me.BtnExport)
        Me.Controls.Add(Me.btnRefactor)
        Me.Name = "Refactor"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnRefactor As System.Windows.Forms.Button
    Friend WithEvents BtnExport As System.Windows.Forms.Button
    Friend WithEvents BtnGetSymbols As System.Windows.Forms.Button
    Friend WithEvents TBFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TBTo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TBCodes As System.Windows.Forms.TextBox
    Friend WithEvents BtnGetSymbolsArray As System.Windows.Forms.Button
    Friend WithEvents BtnParts As System.Windows.Forms.Button

End Class
