' Reads iris_card.csv through LibEcoDr into memory and parses it as Shift-JIS comma-separated
' text, adding one IrisCardElm per qualifying row in file order.
Option Strict On
Option Explicit On

Public Class CEcoIrisCard
	Inherits List(Of IrisCardElm)
	''' <summary>
	''' Initialize fills only the ID, picture, name, card number, holder page and text fields, so
	''' the other fields keep their default values.
	''' </summary>
	Public Class IrisCardElm
		Public ID As String
		Public PictID As String
		Public Name As String
		Public CardNo As String
		Public HolderPage As String
		Public Order As Integer
		Public Rare As Integer
		Public Original As IrisCardElm
		Public AssembleCount As Integer
		Public PosWeapon As Boolean
		Public PosArmer As Boolean
		Public PosBreast As Boolean
		Public Attribute(6) As Integer
		Public AbilityVectorID(2) As String
		Public AbilityValue(2) As Integer
		Public LimitText As String
		Public FlavorText As String
		Public Illustrator As String
		Public Derivative As New List(Of IrisCardElm)
	End Class

	Public Function Initialize(ByVal RootPath As String) As Boolean
		Dim FileSize As Integer
		Dim Ret As Integer
		Ret = LibEcoDr.TestNamedDatFileW(1, "iris_card.csv", FileSize)
		If Ret = 0 Then
			MessageBox.Show("iris_card.csvの読み込みに失敗しました。", "エラー", MessageBoxButtons.OK)
			Return False
		End If

		Dim bin As Byte() = New Byte(FileSize) {}
		LibEcoDr.GetReadBuffer(bin, FileSize)

		Dim ms As New System.IO.MemoryStream(bin)
		Dim tfp As New Microsoft.VisualBasic.FileIO.TextFieldParser(ms, System.Text.Encoding.GetEncoding("SJIS"))

		tfp.TextFieldType = FileIO.FieldType.Delimited
		tfp.SetDelimiters(",")

		' A row is kept only if it has at least 47 fields, its first field does not start with
		' '#', and fields 0 and 9 are equal.
		While Not tfp.EndOfData
			Try
				Dim line As String() = tfp.ReadFields()
				If line.Length >= 47 Then
					If line(0).Chars(0) <> "#"c Then
						If line(0) = line(9) Then
							Dim elm As New IrisCardElm
							elm.ID = line(0)
							elm.PictID = line(1)
							elm.Name = line(3)
							elm.CardNo = line(5)
							elm.HolderPage = line(6)
							elm.LimitText = line(44)
							elm.FlavorText = line(45)
							elm.Illustrator = line(46)
							Add(elm)
						End If
					End If
				End If
			Catch ex As Exception
				' Any error, such as an empty first field, shows its message and stops loading
				' with False, but rows already added stay in the list.
				MessageBox.Show(ex.Message)
				Return False
			End Try
		End While
		Return True
	End Function
End Class
