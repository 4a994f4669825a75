Partial Public Class Form1
	Inherits System.Windows.Forms.Form

	Friend WithEvents label1 As System.Windows.Forms.Label
	Friend WithEvents GoButton As System.Windows.Forms.Button
	Friend WithEvents TableName As System.Windows.Forms.TextBox
	Friend WithEvents DataSetText As System.Windows.Forms.TextBox
	Friend WithEvents RecordsetText As System.Windows.Forms.TextBox

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.label1 = New System.Windows.Forms.Label()
		Me.TableName = New System.Windows.Forms.TextBox()
		Me.DataSetText = New System.Windows.Forms.TextBox()
		Me.RecordsetText = New System.Windows.Forms.TextBox()
		Me.GoButton = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'label1
		'
		Me.label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.label1.Location = New System.Drawing.Point(4, 10)
		Me.label1.Name = "label1"
		Me.label1.Size = New System.Drawing.Size(80, 23)
		Me.label1.TabIndex = 9
		Me.label1.Text = "TableName "
		Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TableName
		'
		Me.TableName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TableName.Location = New System.Drawing.Point(92, 10)
		Me.TableName.Name = "TableName"
		Me.TableName.Size = New System.Drawing.Size(152, 20)
		Me.TableName.TabIndex = 8
		Me.TableName.Text = "Employees"
		'
		'DataSetText
		'
		Me.DataSetText.BackColor = System.Drawing.Color.WhiteSmoke
		Me.DataSetText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.DataSetText.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.DataSetText.Location = New System.Drawing.Point(4, 42)
		Me.DataSetText.Multiline = True
		Me.DataSetText.Name = "DataSetText"
		Me.DataSetText.ReadOnly = True
		Me.DataSetText.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.DataSetText.Size = New System.Drawing.Size(256, 312)
		Me.DataSetText.TabIndex = 7
		Me.DataSetText.Text = ""
		Me.DataSetText.WordWrap = False
		'
		'RecordsetText
		'
		Me.RecordsetText.BackColor = System.Drawing.SystemColors.Info
		Me.RecordsetText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.RecordsetText.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.RecordsetText.Location = New System.Drawing.Point(260, 42)
		Me.RecordsetText.Multiline = True
		Me.RecordsetText.Name = "RecordsetText"
		Me.RecordsetText.ReadOnly = True
		Me.RecordsetText.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.RecordsetText.Size = New System.Drawing.Size(472, 312)
		Me.RecordsetText.TabIndex = 6
		Me.RecordsetText.Text = ""
		Me.RecordsetText.WordWrap = False
		'
		'GoButton
		'
		Me.GoButton.Location = New System.Drawing.Point(252, 10)
		Me.GoButton.Name = "GoButton"
		Me.GoButton.Size = New System.Drawing.Size(128, 20)
		Me.GoButton.TabIndex = 5
		Me.GoButton.Text = "Go..."
		'
		'Form1
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(736, 365)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.label1, Me.TableName, Me.DataSetText, Me.RecordsetText, Me.GoButton})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Name = "Form1"
		Me.Text = "DataSet-2-Recordset XML Converter"
		Me.ResumeLayout(False)

	End Sub

End Class
