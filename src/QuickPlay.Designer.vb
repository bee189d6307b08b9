Option Explicit On 

Partial Public Class QuickPlay
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Search As System.Windows.Forms.TextBox
    Friend WithEvents DATA As System.Windows.Forms.TextBox
    Friend WithEvents COVER As System.Windows.Forms.PictureBox
    Friend WithEvents ExitB1 As System.Windows.Forms.PictureBox
    Friend WithEvents PlainSearchButton As System.Windows.Forms.Button
    Friend WithEvents SearchButton As System.Windows.Forms.PictureBox
    Friend WithEvents ExitButton As System.Windows.Forms.PictureBox
    Friend WithEvents SearchB1 As System.Windows.Forms.PictureBox
    Friend WithEvents SearchB2 As System.Windows.Forms.PictureBox
    Friend WithEvents ExitB2 As System.Windows.Forms.PictureBox
    Friend WithEvents INET As AxInetCtlsObjects.AxInet
    Friend WithEvents WMP As AxWMPLib.AxWindowsMediaPlayer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(QuickPlay))
        Me.Search = New System.Windows.Forms.TextBox
        Me.PlainSearchButton = New System.Windows.Forms.Button
        Me.DATA = New System.Windows.Forms.TextBox
        Me.COVER = New System.Windows.Forms.PictureBox
        Me.SearchButton = New System.Windows.Forms.PictureBox
        Me.ExitButton = New System.Windows.Forms.PictureBox
        Me.SearchB1 = New System.Windows.Forms.PictureBox
        Me.SearchB2 = New System.Windows.Forms.PictureBox
        Me.ExitB1 = New System.Windows.Forms.PictureBox
        Me.ExitB2 = New System.Windows.Forms.PictureBox
        Me.INET = New AxInetCtlsObjects.AxInet
        Me.WMP = New AxWMPLib.AxWindowsMediaPlayer
        CType(Me.INET, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WMP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Search
        '
        Me.Search.AutoSize = False
        Me.Search.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Search.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Search.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Search.Location = New System.Drawing.Point(120, 80)
        Me.Search.Name = "Search"
        Me.Search.Size = New System.Drawing.Size(160, 18)
        Me.Search.TabIndex = 1
        Me.Search.Text = ""
        Me.Search.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PlainSearchButton
        '
        Me.PlainSearchButton.Location = New System.Drawing.Point(168, 144)
        Me.PlainSearchButton.Name = "PlainSearchButton"
        Me.PlainSearchButton.Size = New System.Drawing.Size(216, 24)
        Me.PlainSearchButton.TabIndex = 2
        Me.PlainSearchButton.Text = "Search"
        '
        'DATA
        '
        Me.DATA.Location = New System.Drawing.Point(16, 288)
        Me.DATA.Multiline = True
        Me.DATA.Name = "DATA"
        Me.DATA.Size = New System.Drawing.Size(680, 128)
        Me.DATA.TabIndex = 4
        Me.DATA.Text = "TextBox1"
        '
        'COVER
        '
        Me.COVER.Cursor = System.Windows.Forms.Cursors.Hand
        Me.COVER.Location = New System.Drawing.Point(8, 10)
        Me.COVER.Name = "COVER"
        Me.COVER.Size = New System.Drawing.Size(100, 100)
        Me.COVER.TabIndex = 5
        Me.COVER.TabStop = False
        '
        'SearchButton
        '
        Me.SearchButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SearchButton.Image = CType(resources.GetObject("SearchButton.Image"), System.Drawing.Image)
        Me.SearchButton.Location = New System.Drawing.Point(120, 102)
        Me.SearchButton.Name = "SearchButton"
        Me.SearchButton.Size = New System.Drawing.Size(71, 11)
        Me.SearchButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.SearchButton.TabIndex = 6
        Me.SearchButton.TabStop = False
        '
        'ExitButton
        '
        Me.ExitButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExitButton.Image = CType(resources.GetObject("ExitButton.Image"), System.Drawing.Image)
        Me.ExitButton.Location = New System.Drawing.Point(232, 102)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(47, 11)
        Me.ExitButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.ExitButton.TabIndex = 7
        Me.ExitButton.TabStop = False
        '
        'SearchB1
        '
        Me.SearchB1.Image = CType(resources.GetObject("SearchB1.Image"), System.Drawing.Image)
        Me.SearchB1.Location = New System.Drawing.Point(24, 192)
        Me.SearchB1.Name = "SearchB1"
        Me.SearchB1.Size = New System.Drawing.Size(71, 11)
        Me.SearchB1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.SearchB1.TabIndex = 8
        Me.SearchB1.TabStop = False
        '
        'SearchB2
        '
        Me.SearchB2.Image = CType(resources.GetObject("SearchB2.Image"), System.Drawing.Image)
        Me.SearchB2.Location = New System.Drawing.Point(24, 216)
        Me.SearchB2.Name = "SearchB2"
        Me.SearchB2.Size = New System.Drawing.Size(71, 11)
        Me.SearchB2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.SearchB2.TabIndex = 9
        Me.SearchB2.TabStop = False
        '
        'ExitB1
        '
        Me.ExitB1.Image = CType(resources.GetObject("ExitB1.Image"), System.Drawing.Image)
        Me.ExitB1.Location = New System.Drawing.Point(312, 192)
        Me.ExitB1.Name = "ExitB1"
        Me.ExitB1.Size = New System.Drawing.Size(47, 11)
        Me.ExitB1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.ExitB1.TabIndex = 10
        Me.ExitB1.TabStop = False
        '
        'ExitB2
        '
        Me.ExitB2.Image = CType(resources.GetObject("ExitB2.Image"), System.Drawing.Image)
        Me.ExitB2.Location = New System.Drawing.Point(312, 216)
        Me.ExitB2.Name = "ExitB2"
        Me.ExitB2.Size = New System.Drawing.Size(47, 11)
        Me.ExitB2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.ExitB2.TabIndex = 11
        Me.ExitB2.TabStop = False
        '
        'INET
        '
        Me.INET.Enabled = True
        Me.INET.Location = New System.Drawing.Point(432, 144)
        Me.INET.Name = "INET"
        Me.INET.OcxState = CType(resources.GetObject("INET.OcxState"), System.Windows.Forms.AxHost.State)
        Me.INET.Size = New System.Drawing.Size(38, 38)
        Me.INET.TabIndex = 12
        '
        'WMP
        '
        Me.WMP.Enabled = True
        Me.WMP.Location = New System.Drawing.Point(292, 10)
        Me.WMP.Name = "WMP"
        Me.WMP.OcxState = CType(resources.GetObject("WMP.OcxState"), System.Windows.Forms.AxHost.State)
        Me.WMP.Size = New System.Drawing.Size(100, 100)
        Me.WMP.TabIndex = 13
        '
        'QuickPlay
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(400, 120)
        Me.Controls.Add(Me.WMP)
        Me.Controls.Add(Me.INET)
        Me.Controls.Add(Me.ExitB2)
        Me.Controls.Add(Me.ExitB1)
        Me.Controls.Add(Me.SearchB2)
        Me.Controls.Add(Me.SearchB1)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.SearchButton)
        Me.Controls.Add(Me.COVER)
        Me.Controls.Add(Me.DATA)
        Me.Controls.Add(Me.PlainSearchButton)
        Me.Controls.Add(Me.Search)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "QuickPlay"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "QuickPlay"
        Me.TopMost = True
        CType(Me.INET, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WMP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
