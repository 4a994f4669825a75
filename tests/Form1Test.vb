Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Drives the form as a user would by asking for the Staff table, then checks the XML in its two
''' text boxes: three Staff with three Orders in the DataSet text, and three rows in the recordset
''' text.
''' </summary>
Public Class Form1Test
	<Fact>
	Public Sub GoShowsTheTypedTableAsDataSetAndRecordset()
		Dim form As New AdoXml_VB.Form1()
		form.Show()
		form.Controls("TableName").Text = "Staff"
		CType(form.Controls("GoButton"), Button).PerformClick()
		' Whitespace between tags is dropped so the Contains checks below match whatever
		' indentation the DataSet XML uses.
		Dim dataSet As String = Regex.Replace(form.Controls("DataSetText").Text, ">\s+<", "><")
		Dim recordset As String = form.Controls("RecordsetText").Text
		Assert.Equal(3, Regex.Matches(dataSet, "<Staff>").Count)
		Assert.Contains("<Staff><employeeid>2</employeeid><firstname>Ben</firstname><lastname>Moss</lastname>" _
		 & "<title>Sales Rep</title><notes>Orders &lt; 10 go to Ada</notes></Staff>", dataSet)
		Assert.Contains("<Orders><employeeid>1</employeeid><orderid>201</orderid></Orders>", dataSet)
		Assert.Equal(3, Regex.Matches(dataSet, "<Orders>").Count)
		Assert.DoesNotContain("<orderid>10", dataSet)
		Assert.Equal(3, Regex.Matches(recordset, "<z:row ").Count)
		Assert.Contains("<s:AttributeType name=""notes"" />", recordset)
		Assert.Contains("<z:row employeeid=""1"" firstname=""Ada"" lastname=""Hale"" title=""Sales Manager"" notes=""Runs north &amp; east""", recordset)
		' Cleo's row closes right after title, so it must carry no notes attribute.
		Assert.Contains("<z:row employeeid=""3"" firstname=""Cleo"" lastname=""Kerr"" title=""Clerk"">", recordset)
		' The recordset text must also match the adorset.xml file in the working folder exactly.
		Assert.Equal(recordset, File.ReadAllText("adorset.xml"))
	End Sub
End Class
