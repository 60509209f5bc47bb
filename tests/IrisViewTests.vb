Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports IrisView
Imports Xunit

' The program's jobs, run through its own code on the stand-in install folder and library in stubs/.
Public Class IrisViewTests
	''' <summary>
	''' Goes four folder levels up from the test output folder to reach stubs; the path is resolved
	''' once and shared by every test.
	''' </summary>
	Private Shared ReadOnly Stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs"))

	' Shows IrisForm started from the stand-in folder with EcoPath empty, as the README's start does.
	Private Shared Function ShowForm() As IrisForm
		' The current directory is process-wide, so every test that calls this leaves it pointing
		' at the stubs folder.
		Environment.CurrentDirectory = Stubs
		Dim form As New IrisForm()
		form.Show()
		' Processes pending window messages so the form has finished showing before its controls
		' are read.
		Application.DoEvents()
		Return form
	End Function

	<Fact>
	Public Sub StartListsTheOriginalCardsAndSelectsItem18()
		Using form = ShowForm()
			Dim list = DirectCast(form.Controls("PrimaryListView"), ListView)
			Assert.Equal(20, list.Items.Count)
			Assert.Equal({"1", "春の風", "佐藤"}, list.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
			' SelectedIndices is zero-based, so the selected row is the nineteenth of the twenty.
			Assert.Equal({18}, list.SelectedIndices.Cast(Of Integer))
		End Using
	End Sub

	<Fact>
	Public Sub CardTableLeavesOutCommentShortAndDerivativeRows()
		Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
		Directory.CreateDirectory(Path.Combine(folder, "1"))
		' Four rows of 47 fields are written, and only the last should be kept: the first starts
		' with "#", the second has 46 fields, and the third has "8" in its first field but "7" in
		' its tenth.
		Dim card = Enumerable.Range(0, 47).Select(Function(i) "f" & i).ToArray()
		card(0) = "7" : card(3) = "星の砂" : card(9) = "7"
		Dim comment = card.ToArray() : comment(0) = "#7" : comment(9) = "#7"
		Dim derivative = card.ToArray() : derivative(0) = "8"
		Dim rows = {comment, card.Take(46).ToArray(), derivative, card}.Select(Function(r) String.Join(",", r) & vbCrLf)
		File.WriteAllText(Path.Combine(folder, "1", "iris_card.csv"), String.Concat(rows), Encoding.GetEncoding("shift_jis"))
		' Points the native library at the temporary folder before the card table is loaded.
		LibEcoDr.InitializeW(folder)
		Dim cards As New CEcoIrisCard()
		Assert.True(cards.Initialize(folder))
		Dim elm = Assert.Single(cards)
		' The expected values map field 1 to the picture, 3 to the name, 5 to the card number, 6
		' to the holder page, and 44 to 46 to the limit, flavour and illustrator texts.
		Assert.Equal({"7", "f1", "星の砂", "f5", "f6", "f44", "f45", "f46"}, {elm.ID, elm.PictID, elm.Name, elm.CardNo, elm.HolderPage, elm.LimitText, elm.FlavorText, elm.Illustrator})
		Directory.Delete(folder, True)
	End Sub

	<Fact>
	Public Sub SelectingACardShowsItsPictureAndFlavourText()
		Using form = ShowForm()
			Dim list = DirectCast(form.Controls("PrimaryListView"), ListView)
			Dim picture = DirectCast(form.Controls("PictureBox1"), PictureBox)
			list.SelectedItems.Clear()
			list.Items(2).Selected = True
			Dim shown = DirectCast(picture.Image, Bitmap)
			' Only the top-left pixel is compared against the file in stubs/104, which is enough
			' to tell which picture was loaded.
			Assert.Equal(New Bitmap(Path.Combine(Stubs, "104", "1003iris_l.png")).GetPixel(0, 0), shown.GetPixel(0, 0))
			Assert.Equal("秋の月の物語。" & vbCrLf & "二行目。", form.Controls("TextBox1").Text)
			' Card 20 has no picture: the previous one stays.
			list.SelectedItems.Clear()
			list.Items(19).Selected = True
			' Assert.Same checks reference identity, so the picture box must still hold the exact
			' bitmap from the third row.
			Assert.Same(shown, picture.Image)
			Assert.Equal("空の城の物語。", form.Controls("TextBox1").Text)
		End Using
	End Sub

	<Fact>
	Public Sub ColumnClickSortsTheListByThatColumnsText()
		Using form = ShowForm()
			Dim list = DirectCast(form.Controls("PrimaryListView"), ListView)
			' OnColumnClick is protected, so it is called through reflection to raise ColumnClick
			' for column 1, as a header click would.
			GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, {New ColumnClickEventArgs(1)})
			Dim names = list.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToList()
			' The captured texts count as sorted only when ordering them by current-culture
			' comparison leaves them in the same sequence.
			Assert.Equal(names.OrderBy(Function(n) n, StringComparer.CurrentCulture), names)
		End Using
	End Sub
End Class
