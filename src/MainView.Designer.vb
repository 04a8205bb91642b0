<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainView))
        Me.lvMenuImage = New System.Windows.Forms.ListView
        Me.imgListMenu = New System.Windows.Forms.ImageList
        Me.menuCitation = New System.Windows.Forms.MainMenu
        Me.ipKeyboard = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.SuspendLayout()
        '
        'lvMenuImage
        '
        Me.lvMenuImage.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvMenuImage.Dock = System.Windows.Forms.DockStyle.Fill
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem
        ListViewItem1.ImageIndex = 0
        ListViewItem1.Text = "Citation"
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem
        ListViewItem2.ImageIndex = 1
        ListViewItem2.Text = "Citation List"
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem
        ListViewItem3.ImageIndex = 2
        ListViewItem3.Text = "Sync"
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem
        ListViewItem4.ImageIndex = 3
        ListViewItem4.Text = "Options"
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem
        ListViewItem5.ImageIndex = 4
        ListViewItem5.Text = "About"
        Me.lvMenuImage.Items.Add(ListViewItem1)
        Me.lvMenuImage.Items.Add(ListViewItem2)
        Me.lvMenuImage.Items.Add(ListViewItem3)
        Me.lvMenuImage.Items.Add(ListViewItem4)
        Me.lvMenuImage.Items.Add(ListViewItem5)
        Me.lvMenuImage.LargeImageList = Me.imgListMenu
        Me.lvMenuImage.Location = New System.Drawing.Point(0, 0)
        Me.lvMenuImage.Name = "lvMenuImage"
        Me.lvMenuImage.Size = New System.Drawing.Size(240, 268)
        Me.lvMenuImage.TabIndex = 2
        '
        'imgListMenu
        '
        Me.imgListMenu.ImageSize = New System.Drawing.Size(99, 99)
        Me.imgListMenu.Images.Clear()
        Me.imgListMenu.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.imgListMenu.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.imgListMenu.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.imgListMenu.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.imgListMenu.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        '
        'MainView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.lvMenuImage)
        Me.KeyPreview = True
        Me.Menu = Me.menuCitation
        Me.MinimizeBox = False
        Me.Name = "MainView"
        Me.Text = "MainView"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvMenuImage As System.Windows.Forms.ListView
    Friend WithEvents imgListMenu As System.Windows.Forms.ImageList
    Friend WithEvents menuCitation As System.Windows.Forms.MainMenu
    Friend WithEvents ipKeyboard As Microsoft.WindowsCE.Forms.InputPanel
End Class
