' Shows a window that lists iris cards with each card's picture and flavour text. On first display
' the form finds the game folder, initializes LibEcoDr, loads CEcoIrisCard and fills the list
' view. Selecting a row loads that card's picture and text, and clicking a column header sorts the
' list by that column.
Option Strict On
Option Explicit On

Public Class IrisForm

    '開始フォームは Visual Basic.NET によってメインエントリポイント `Sub Main' を作成します。
    'フォームを開始するには、Visual Basic.NET のプロジェクトプロパティ内でスタートアップフォームとして、
    'このフォームを設定してください。
	<STAThread()> _
	Public Shared Sub Main()
		System.Windows.Forms.Application.Run(My.Forms.IrisForm)
	End Sub

    ''' <summary>
    ''' Game folder, taken from the EcoPath setting and replaced by the folder of any exe picked in
    ''' the dialog.
    ''' </summary>
    Dim m_EcoRootPath As String
	Dim m_IrisCard As CEcoIrisCard
	Private Function InitApp() As Boolean
		m_EcoRootPath = My.Settings.EcoPath
		Dim bIsInit As Boolean = False
		' Repeats until the folder holds eco.exe and LibEcoDr initializes there; on failure a file
		' dialog opens, and cancelling it returns False so the form closes.
		Do Until bIsInit
			Dim exe As String = IO.Path.Combine(m_EcoRootPath, "eco.exe")
			bIsInit = IO.File.Exists(exe)
			If bIsInit Then
				Dim Ret As Integer = LibEcoDr.InitializeW(m_EcoRootPath)
				If Ret = 0 Then
					MessageBox.Show("ファイル読み込みライブラリの初期化に失敗しました。", "エラー", MessageBoxButtons.OK)
					bIsInit = False
				End If
			End If
			If Not bIsInit Then
				Dim dlg As New OpenFileDialog
				dlg.CheckFileExists = True
				dlg.Filter = "Exe File (*.exe)|*.exe||"
				If dlg.ShowDialog() = DialogResult.OK Then
					m_EcoRootPath = IO.Path.GetDirectoryName(dlg.FileName)
				Else
					Return False
				End If
			End If
		Loop
		m_IrisCard = New CEcoIrisCard()
		m_IrisCard.Initialize(m_EcoRootPath)
		Return True
	End Function

	Private Sub IrisForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		' The null check limits loading to the first Shown event.
		If m_IrisCard Is Nothing Then
			If InitApp() Then
				SetList()
				' Selecting row 18 raises SelectedIndexChanged, so a picture and text appear
				' without a click.
				If PrimaryListView.Items.Count > 18 Then
					PrimaryListView.Items(18).Selected = True
				End If
			Else
				Close()
			End If
		End If
	End Sub

	Private Sub PrimaryListView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrimaryListView.SelectedIndexChanged
		If PrimaryListView.SelectedItems.Count > 0 Then
			Dim Elm As CEcoIrisCard.IrisCardElm = DirectCast(PrimaryListView.SelectedItems(0).Tag, CEcoIrisCard.IrisCardElm)
			Dim PictName As String = Elm.PictID & "iris_l.png"
			Dim FileSize As Integer
			Dim Ret As Integer = LibEcoDr.TestNamedDatFileW(104, PictName, FileSize)
			If Ret <> 0 Then
				Dim bin As Byte() = New Byte(FileSize) {}
				LibEcoDr.GetReadBuffer(bin, FileSize)
				Dim ms As New System.IO.MemoryStream(bin)
				Dim bmp As New Bitmap(ms)
				' The old bitmap is disposed only after the new one is assigned, so the picture
				' box never shows a disposed image.
				Dim OldImage As Image = PictureBox1.Image
				PictureBox1.Image = bmp
				If OldImage IsNot Nothing Then OldImage.Dispose()
				PictureBox1.Refresh()
			End If
			' $R markers in the flavour text become line breaks.
			TextBox1.Text = Elm.FlavorText.Replace("$R", vbCrLf)
			TextBox1.Refresh()
		End If
	End Sub

	Private Sub SetList()
		Try
			PrimaryListView.BeginUpdate()
			PrimaryListView.Items.Clear()

			For Each Card As CEcoIrisCard.IrisCardElm In m_IrisCard
				' Cards that have Original set are left out, and Tag carries each listed card back
				' to the selection handler.
				If Card.Original Is Nothing Then
					Dim lvi As New ListViewItem()
					lvi.Text = Card.CardNo
					lvi.SubItems.Add(Card.Name)
					lvi.SubItems.Add(Card.Illustrator)
					lvi.Tag = Card
					PrimaryListView.Items.Add(lvi)
				End If
			Next
		Finally
			' EndUpdate sits in Finally so redrawing resumes even if filling the list fails.
			PrimaryListView.EndUpdate()
		End Try
	End Sub

	Private Sub PrimaryListView_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles PrimaryListView.ColumnClick
		Try
			PrimaryListView.BeginUpdate()
			PrimaryListView.ListViewItemSorter = New ListViewItemComparer(e.Column)
		Finally
			PrimaryListView.EndUpdate()
		End Try
	End Sub
	Public Class ListViewItemComparer
		Implements System.Collections.IComparer
		Private col As Integer

		Public Sub New()
			col = 0
		End Sub

		Public Sub New(ByVal column As Integer)
			col = column
		End Sub

		''' <summary>
		''' Sorting is always ascending by the clicked column's text, so card numbers sort as
		''' strings and "10" comes before "9".
		''' </summary>
		Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
			Return [String].Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
		End Function
	End Class

End Class
