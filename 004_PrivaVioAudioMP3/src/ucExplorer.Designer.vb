<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucExplorer
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucExplorer))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("My Computer")
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tvExplorer = New System.Windows.Forms.TreeView()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Arbeitsplatz")
        Me.ImageList1.Images.SetKeyName(1, "CDRom")
        Me.ImageList1.Images.SetKeyName(2, "Desktop")
        Me.ImageList1.Images.SetKeyName(3, "EigeneDateien")
        Me.ImageList1.Images.SetKeyName(4, "Festplatte")
        Me.ImageList1.Images.SetKeyName(5, "Netzlaufwerk")
        Me.ImageList1.Images.SetKeyName(6, "Netzwerkumgebung")
        Me.ImageList1.Images.SetKeyName(7, "OrdnerFreigegeben")
        Me.ImageList1.Images.SetKeyName(8, "OrdnerOffen")
        Me.ImageList1.Images.SetKeyName(9, "OrdnerZu")
        Me.ImageList1.Images.SetKeyName(10, "Papierkorb")
        Me.ImageList1.Images.SetKeyName(11, "Wechseldatenträger")
        Me.ImageList1.Images.SetKeyName(12, "Diskette")
        Me.ImageList1.Images.SetKeyName(13, "Unbekannt")
        '
        'tvExplorer
        '
        Me.tvExplorer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvExplorer.ImageKey = "Arbeitsplatz"
        Me.tvExplorer.ImageList = Me.ImageList1
        Me.tvExplorer.Location = New System.Drawing.Point(0, 0)
        Me.tvExplorer.Name = "tvExplorer"
        TreeNode1.ImageKey = "Arbeitsplatz"
        TreeNode1.Name = "Arbeitsplatz"
        TreeNode1.SelectedImageKey = "Arbeitsplatz"
        TreeNode1.Text = "My Computer"
        Me.tvExplorer.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.tvExplorer.SelectedImageIndex = 0
        Me.tvExplorer.Size = New System.Drawing.Size(574, 342)
        Me.tvExplorer.TabIndex = 0
        '
        'ucExplorer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tvExplorer)
        Me.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Name = "ucExplorer"
        Me.Size = New System.Drawing.Size(574, 342)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tvExplorer As System.Windows.Forms.TreeView

End Class
