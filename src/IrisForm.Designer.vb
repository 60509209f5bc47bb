Option Strict On
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IrisForm
	Inherits System.Windows.Forms.Form

	'Windows フォーム デザイナで必要です。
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

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer

	'この呼び出しはWindows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.PrimaryListView = New System.Windows.Forms.ListView
		Me.CardIDColumnHeader = New System.Windows.Forms.ColumnHeader
		Me.NameColumnHeader = New System.Windows.Forms.ColumnHeader
		Me.IllustratorColumnHeader = New System.Windows.Forms.ColumnHeader
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.TextBox1 = New System.Windows.Forms.TextBox
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'PrimaryListView
		'
		Me.PrimaryListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CardIDColumnHeader, Me.NameColumnHeader, Me.IllustratorColumnHeader})
		Me.PrimaryListView.FullRowSelect = True
		Me.PrimaryListView.HideSelection = False
		Me.PrimaryListView.Location = New System.Drawing.Point(2, 2)
		Me.PrimaryListView.Name = "PrimaryListView"
		Me.PrimaryListView.Size = New System.Drawing.Size(311, 522)
		Me.PrimaryListView.TabIndex = 1
		Me.PrimaryListView.UseCompatibleStateImageBehavior = False
		Me.PrimaryListView.View = System.Windows.Forms.View.Details
		'
		'CardIDColumnHeader
		'
		Me.CardIDColumnHeader.Text = "カードID"
		Me.CardIDColumnHeader.Width = 70
		'
		'NameColumnHeader
		'
		Me.NameColumnHeader.Text = "カード名"
		Me.NameColumnHeader.Width = 100
		'
		'IllustratorColumnHeader
		'
		Me.IllustratorColumnHeader.Text = "イラストレーター"
		Me.IllustratorColumnHeader.Width = 100
		'
		'PictureBox1
		'
		Me.PictureBox1.Location = New System.Drawing.Point(329, 5)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(210, 294)
		Me.PictureBox1.TabIndex = 2
		Me.PictureBox1.TabStop = False
		'
		'TextBox1
		'
		Me.TextBox1.Location = New System.Drawing.Point(329, 305)
		Me.TextBox1.Multiline = True
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.Size = New System.Drawing.Size(210, 219)
		Me.TextBox1.TabIndex = 3
		'
		'IrisForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(550, 532)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.PictureBox1)
		Me.Controls.Add(Me.PrimaryListView)
		Me.Name = "IrisForm"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Iris"
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

    Friend WithEvents PrimaryListView As System.Windows.Forms.ListView
    Friend WithEvents CardIDColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents NameColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents IllustratorColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

End Class
