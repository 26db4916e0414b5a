<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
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

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.МенюToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ОновитиВсіФНToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ВиToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PullText1 = New System.Windows.Forms.TextBox()
        Me.FnText1 = New System.Windows.Forms.TextBox()
        Me.CText1 = New System.Windows.Forms.TextBox()
        Me.DateText1 = New System.Windows.Forms.TextBox()
        Me.DateText2 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CText2 = New System.Windows.Forms.TextBox()
        Me.FnText2 = New System.Windows.Forms.TextBox()
        Me.PullText2 = New System.Windows.Forms.TextBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CText3 = New System.Windows.Forms.TextBox()
        Me.FnText3 = New System.Windows.Forms.TextBox()
        Me.PullText3 = New System.Windows.Forms.TextBox()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = "WebCheck"
        Me.NotifyIcon1.Visible = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.МенюToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(265, 28)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'МенюToolStripMenuItem
        '
        Me.МенюToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ОновитиВсіФНToolStripMenuItem, Me.ToolStripMenuItem1, Me.ВиToolStripMenuItem})
        Me.МенюToolStripMenuItem.Name = "МенюToolStripMenuItem"
        Me.МенюToolStripMenuItem.Size = New System.Drawing.Size(65, 24)
        Me.МенюToolStripMenuItem.Text = "Меню"
        '
        'ОновитиВсіФНToolStripMenuItem
        '
        Me.ОновитиВсіФНToolStripMenuItem.Name = "ОновитиВсіФНToolStripMenuItem"
        Me.ОновитиВсіФНToolStripMenuItem.Size = New System.Drawing.Size(202, 26)
        Me.ОновитиВсіФНToolStripMenuItem.Text = "Оновити всі ФН"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(199, 6)
        '
        'ВиToolStripMenuItem
        '
        Me.ВиToolStripMenuItem.Name = "ВиToolStripMenuItem"
        Me.ВиToolStripMenuItem.Size = New System.Drawing.Size(202, 26)
        Me.ВиToolStripMenuItem.Text = "Вихід "
        '
        'PullText1
        '
        Me.PullText1.Enabled = False
        Me.PullText1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.PullText1.Location = New System.Drawing.Point(62, 21)
        Me.PullText1.Name = "PullText1"
        Me.PullText1.Size = New System.Drawing.Size(103, 24)
        Me.PullText1.TabIndex = 1
        Me.PullText1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FnText1
        '
        Me.FnText1.Enabled = False
        Me.FnText1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FnText1.Location = New System.Drawing.Point(6, 51)
        Me.FnText1.Name = "FnText1"
        Me.FnText1.Size = New System.Drawing.Size(223, 24)
        Me.FnText1.TabIndex = 2
        Me.FnText1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CText1
        '
        Me.CText1.Enabled = False
        Me.CText1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CText1.Location = New System.Drawing.Point(62, 81)
        Me.CText1.Name = "CText1"
        Me.CText1.Size = New System.Drawing.Size(103, 24)
        Me.CText1.TabIndex = 3
        Me.CText1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DateText1
        '
        Me.DateText1.Enabled = False
        Me.DateText1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.DateText1.Location = New System.Drawing.Point(41, 422)
        Me.DateText1.Name = "DateText1"
        Me.DateText1.Size = New System.Drawing.Size(185, 24)
        Me.DateText1.TabIndex = 4
        Me.DateText1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DateText2
        '
        Me.DateText2.Enabled = False
        Me.DateText2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.DateText2.Location = New System.Drawing.Point(41, 452)
        Me.DateText2.Name = "DateText2"
        Me.DateText2.Size = New System.Drawing.Size(185, 24)
        Me.DateText2.TabIndex = 5
        Me.DateText2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CText1)
        Me.GroupBox1.Controls.Add(Me.FnText1)
        Me.GroupBox1.Controls.Add(Me.PullText1)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 31)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(235, 121)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "1"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CText2)
        Me.GroupBox2.Controls.Add(Me.FnText2)
        Me.GroupBox2.Controls.Add(Me.PullText2)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 158)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(235, 121)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "2"
        '
        'CText2
        '
        Me.CText2.Enabled = False
        Me.CText2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CText2.Location = New System.Drawing.Point(62, 81)
        Me.CText2.Name = "CText2"
        Me.CText2.Size = New System.Drawing.Size(103, 24)
        Me.CText2.TabIndex = 3
        Me.CText2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FnText2
        '
        Me.FnText2.Enabled = False
        Me.FnText2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FnText2.Location = New System.Drawing.Point(6, 51)
        Me.FnText2.Name = "FnText2"
        Me.FnText2.Size = New System.Drawing.Size(223, 24)
        Me.FnText2.TabIndex = 2
        Me.FnText2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PullText2
        '
        Me.PullText2.Enabled = False
        Me.PullText2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.PullText2.Location = New System.Drawing.Point(62, 21)
        Me.PullText2.Name = "PullText2"
        Me.PullText2.Size = New System.Drawing.Size(103, 24)
        Me.PullText2.TabIndex = 1
        Me.PullText2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CText3)
        Me.GroupBox3.Controls.Add(Me.FnText3)
        Me.GroupBox3.Controls.Add(Me.PullText3)
        Me.GroupBox3.Location = New System.Drawing.Point(18, 284)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(235, 121)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "3"
        '
        'CText3
        '
        Me.CText3.Enabled = False
        Me.CText3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CText3.Location = New System.Drawing.Point(62, 81)
        Me.CText3.Name = "CText3"
        Me.CText3.Size = New System.Drawing.Size(103, 24)
        Me.CText3.TabIndex = 3
        Me.CText3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FnText3
        '
        Me.FnText3.Enabled = False
        Me.FnText3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FnText3.Location = New System.Drawing.Point(6, 51)
        Me.FnText3.Name = "FnText3"
        Me.FnText3.Size = New System.Drawing.Size(223, 24)
        Me.FnText3.TabIndex = 2
        Me.FnText3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PullText3
        '
        Me.PullText3.Enabled = False
        Me.PullText3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.PullText3.Location = New System.Drawing.Point(62, 21)
        Me.PullText3.Name = "PullText3"
        Me.PullText3.Size = New System.Drawing.Size(103, 24)
        Me.PullText3.TabIndex = 1
        Me.PullText3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(265, 494)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.DateText2)
        Me.Controls.Add(Me.DateText1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WebCheck"
        Me.TopMost = True
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents NotifyIcon1 As Windows.Forms.NotifyIcon
    Friend WithEvents MenuStrip1 As Windows.Forms.MenuStrip
    Friend WithEvents МенюToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ВиToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As Windows.Forms.ToolStripSeparator
    Friend WithEvents Timer1 As Windows.Forms.Timer
    Friend WithEvents PullText1 As Windows.Forms.TextBox
    Friend WithEvents FnText1 As Windows.Forms.TextBox
    Friend WithEvents CText1 As Windows.Forms.TextBox
    Friend WithEvents DateText1 As Windows.Forms.TextBox
    Friend WithEvents DateText2 As Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As Windows.Forms.GroupBox
    Friend WithEvents CText2 As Windows.Forms.TextBox
    Friend WithEvents FnText2 As Windows.Forms.TextBox
    Friend WithEvents PullText2 As Windows.Forms.TextBox
    Friend WithEvents Timer2 As Windows.Forms.Timer
    Friend WithEvents GroupBox3 As Windows.Forms.GroupBox
    Friend WithEvents CText3 As Windows.Forms.TextBox
    Friend WithEvents FnText3 As Windows.Forms.TextBox
    Friend WithEvents PullText3 As Windows.Forms.TextBox
    Friend WithEvents Timer3 As Windows.Forms.Timer
    Friend WithEvents ОновитиВсіФНToolStripMenuItem As Windows.Forms.ToolStripMenuItem
End Class
