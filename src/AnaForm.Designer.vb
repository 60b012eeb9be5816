<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnaForm
    Inherits System.Windows.Forms.Form

    'AnaForm overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnaForm))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LbxFotoList = New System.Windows.Forms.ListBox()
        Me.BtnBaslat = New System.Windows.Forms.Button()
        Me.FotoSecimKlasoru = New System.Windows.Forms.FolderBrowserDialog()
        Me.Resim = New System.Windows.Forms.PictureBox()
        Me.ChBxKaynakSil = New System.Windows.Forms.CheckBox()
        Me.ChxBxMakinaadi = New System.Windows.Forms.CheckBox()
        Me.Bilgiver = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.Resim, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Button1.Location = New System.Drawing.Point(239, 28)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(37, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(221, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Gruplanacak fotografların klasörünü belirleyin."
        '
        'LbxFotoList
        '
        Me.LbxFotoList.FormattingEnabled = True
        Me.LbxFotoList.Items.AddRange(New System.Object() {"Liste boş..."})
        Me.LbxFotoList.Location = New System.Drawing.Point(15, 75)
        Me.LbxFotoList.Name = "LbxFotoList"
        Me.LbxFotoList.Size = New System.Drawing.Size(376, 381)
        Me.LbxFotoList.TabIndex = 2
        '
        'BtnBaslat
        '
        Me.BtnBaslat.Location = New System.Drawing.Point(284, 462)
        Me.BtnBaslat.Name = "BtnBaslat"
        Me.BtnBaslat.Size = New System.Drawing.Size(107, 23)
        Me.BtnBaslat.TabIndex = 3
        Me.BtnBaslat.Text = "Grupla"
        Me.BtnBaslat.UseVisualStyleBackColor = True
        '
        'FotoSecimKlasoru
        '
        Me.FotoSecimKlasoru.Description = "Gruplandırılacak fotografların bulunduğu klasörü seçiniz..."
        Me.FotoSecimKlasoru.ShowNewFolderButton = False
        '
        'Resim
        '
        Me.Resim.Location = New System.Drawing.Point(319, 12)
        Me.Resim.Name = "Resim"
        Me.Resim.Size = New System.Drawing.Size(72, 57)
        Me.Resim.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Resim.TabIndex = 4
        Me.Resim.TabStop = False
        '
        'ChBxKaynakSil
        '
        Me.ChBxKaynakSil.AutoSize = True
        Me.ChBxKaynakSil.BackColor = System.Drawing.Color.Transparent
        Me.ChBxKaynakSil.Location = New System.Drawing.Point(15, 462)
        Me.ChBxKaynakSil.Name = "ChBxKaynakSil"
        Me.ChBxKaynakSil.Size = New System.Drawing.Size(118, 17)
        Me.ChBxKaynakSil.TabIndex = 5
        Me.ChBxKaynakSil.Text = "Kaynak dosyaları sil"
        Me.ChBxKaynakSil.UseVisualStyleBackColor = False
        '
        'ChxBxMakinaadi
        '
        Me.ChxBxMakinaadi.AutoSize = True
        Me.ChxBxMakinaadi.BackColor = System.Drawing.Color.Transparent
        Me.ChxBxMakinaadi.Location = New System.Drawing.Point(12, 52)
        Me.ChxBxMakinaadi.Name = "ChxBxMakinaadi"
        Me.ChxBxMakinaadi.Size = New System.Drawing.Size(265, 17)
        Me.ChxBxMakinaadi.TabIndex = 6
        Me.ChxBxMakinaadi.Text = "Makina adını da ekle Örnek: 20130101_Iphone 5S"
        Me.ChxBxMakinaadi.UseVisualStyleBackColor = False
        '
        'AnaForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.fotogrup
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(403, 486)
        Me.Controls.Add(Me.ChxBxMakinaadi)
        Me.Controls.Add(Me.ChBxKaynakSil)
        Me.Controls.Add(Me.Resim)
        Me.Controls.Add(Me.BtnBaslat)
        Me.Controls.Add(Me.LbxFotoList)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AnaForm"
        Me.Text = "FotoGRUP"
        CType(Me.Resim, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LbxFotoList As System.Windows.Forms.ListBox
    Friend WithEvents BtnBaslat As System.Windows.Forms.Button
    Friend WithEvents FotoSecimKlasoru As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Resim As System.Windows.Forms.PictureBox
    Friend WithEvents ChBxKaynakSil As System.Windows.Forms.CheckBox
    Friend WithEvents ChxBxMakinaadi As System.Windows.Forms.CheckBox
    Friend WithEvents Bilgiver As System.Windows.Forms.ToolTip

End Class
