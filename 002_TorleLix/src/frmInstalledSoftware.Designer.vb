<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInstalledSoftware
    Inherits C1.Win.C1Ribbon.C1RibbonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInstalledSoftware))
        Me.C1StatusBar1 = New C1.Win.C1Ribbon.C1StatusBar
        Me.cmdClose = New C1.Win.C1Ribbon.RibbonButton
        Me.lbWait = New System.Windows.Forms.Label
        Me.TimerShowList = New System.Windows.Forms.Timer(Me.components)
        Me.fxListe = New C1.Win.C1FlexGrid.C1FlexGrid
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fxListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.Name = "C1StatusBar1"
        Me.C1StatusBar1.RightPaneItems.Add(Me.cmdClose)
        '
        'cmdClose
        '
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Text = "Zurück"
        '
        'lbWait
        '
        Me.lbWait.AutoSize = True
        Me.lbWait.Location = New System.Drawing.Point(253, 194)
        Me.lbWait.Name = "lbWait"
        Me.lbWait.Size = New System.Drawing.Size(149, 13)
        Me.lbWait.TabIndex = 1
        Me.lbWait.Text = "Bitte warten - Liste wird erstellt"
        '
        'TimerShowList
        '
        '
        'fxListe
        '
        Me.fxListe.AllowEditing = False
        Me.fxListe.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fxListe.AutoClipboard = True
        Me.fxListe.BackColor = System.Drawing.Color.AliceBlue
        Me.fxListe.ColumnInfo = "5,0,0,0,0,80,Columns:0{AllowMerging:True;Style:""DataType:System.String;TextAlign" & _
            ":LeftCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{Style:""TextAlign:LeftCenter;"";StyleFixed:""TextAlign:LeftCenter;"";}" & Global.Microsoft.VisualBasic.ChrW(9) & ""
        Me.fxListe.ForeColor = System.Drawing.Color.SteelBlue
        Me.fxListe.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.fxListe.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.fxListe.Location = New System.Drawing.Point(12, 12)
        Me.fxListe.Name = "fxListe"
        Me.fxListe.Rows.Count = 1
        Me.fxListe.Rows.DefaultSize = 16
        Me.fxListe.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.fxListe.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Columns
        Me.fxListe.Size = New System.Drawing.Size(730, 430)
        Me.fxListe.StyleInfo = resources.GetString("fxListe.StyleInfo")
        Me.fxListe.TabIndex = 32
        '
        'frmInstalledSoftware
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(754, 470)
        Me.Controls.Add(Me.lbWait)
        Me.Controls.Add(Me.C1StatusBar1)
        Me.Controls.Add(Me.fxListe)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmInstalledSoftware"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Installierte Software"
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fxListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents C1StatusBar1 As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents lbWait As System.Windows.Forms.Label
    Friend WithEvents TimerShowList As System.Windows.Forms.Timer
    Friend WithEvents fxListe As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cmdClose As C1.Win.C1Ribbon.RibbonButton
End Class
