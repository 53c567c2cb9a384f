' Example host for the Form 16 control: reads a DataSet XML file with the tables Deductor and
' Employee, hands it to the control, shows the control in a form and, when the form closes,
' prints the rows of Dallalin_Output.
' Usage: CyroDexExample.exe DATAFILE.xml [SEF-PASSWORD]
Module Program
    <STAThread()> _
    Sub Main(ByVal args() As String)
        Dim Data As New DataSet
        Data.ReadXml(args(0))
        Dim Form16 As New CyroDex.Dallalin_Form16
        Form16.Dallalin_Deductor = Data.Tables("Deductor")
        Form16.Dallalin_EmpData = Data.Tables("Employee")
        Form16.Dallalin_DatabasePath = args(0)
        Form16.Dallalin_SEFPassword = If(args.Length > 1, args(1), "")
        Form16.Dallalin_AYear = "2010-11"
        Dim Host As New Form With {.Text = "Form 16", .ClientSize = Form16.Size}
        Host.Controls.Add(Form16)
        ' Errors that reach the message loop, such as the refused SecureBlackbox licence, are shown.
        AddHandler Application.ThreadException, Sub(sender, e) MessageBox.Show(e.Exception.Message, "Form 16", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Application.Run(Host)
        For Each Row As DataRow In Form16.Dallalin_Output.Rows
            Console.WriteLine(String.Join(vbTab, Row.ItemArray))
        Next
    End Sub
End Module
