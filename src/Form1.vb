' Loads employees and their orders from SQL Server into one DataSet and displays its XML. It then
' transforms that XML with an XSLT stylesheet, writes the result to a file, and reads the file
' back for display.
Imports System.Xml
Imports System.Xml.Xsl
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class Form1
	Inherits System.Windows.Forms.Form

	Public Shared Sub Main()
		Application.Run(New Form1())
	End Sub

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	Private Sub GoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoButton.Click
		Dim xslDoc As New XslTransform()
		xslDoc.Load("ado.xsl")

		Dim ConnectionString, SQLString, XMLString As String
		Dim DA As SqlDataAdapter
		Dim DS As DataSet
		Dim DR As DataRelation

		ConnectionString = System.Configuration.ConfigurationManager.ConnectionStrings("Northwind").ConnectionString

		SQLString = "SELECT employeeid, firstname, " _
		 & "lastname, title, notes FROM employees"
		DA = New SqlDataAdapter(SQLString, ConnectionString)

		DS = New DataSet("Northwind")
		' The employees table takes its name from the TableName box, and the later lookups use
		' that same text.
		DA.Fill(DS, TableName.Text)

		SQLString = "SELECT employeeid, orderid FROM orders" _
		 & " WHERE year(orderdate)=1998"
		DA = New SqlDataAdapter(SQLString, ConnectionString)
		DA.Fill(DS, "Orders")
		DR = New DataRelation("Emp2Orders", _
			DS.Tables(TableName.Text).Columns("employeeid"), _
			DS.Tables("Orders").Columns("employeeid"))
		' Adding the relation fails if an order's employeeid has no matching employee row.
		DS.Relations.Add(DR)

		DataSetText.Text = DS.GetXml()

		' Perform a DataSet-to-Recordset transform
		Dim xmlDoc As New XmlDataDocument(DS)
		Dim xmlWriter As New XmlTextWriter("adorset.xml", Nothing)
		xmlWriter.Formatting = Formatting.Indented
		Dim args As New XsltArgumentList()
		' Table 0 is the employees table because it was filled first.
		args.AddParam("TableName", "", DS.Tables(0).TableName)
		xslDoc.Transform(xmlDoc, args, xmlWriter)
		' Closing flushes the file before it is read back.
		xmlWriter.Close()

		Dim sr As New StreamReader("adorset.xml")
		XMLString = sr.ReadToEnd()
		sr.Close()

		RecordsetText.Text = XMLString

	End Sub

End Class
