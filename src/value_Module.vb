''' <summary>
''' Values the forms share: the registry names, the default sounds and timings of the control
''' panel, the files that ship with the program, and what Form14 hands to clsPrint.
''' </summary>
Module value_Module
    Public regName As String = "CircleManager"
    Public nicName As String = "サークルマネージャ"
    ''' <summary>
    ''' No registration ID ships with the program. A new value at each start, so no stored ID equals it.
    ''' </summary>
    Public ReadOnly regNo As String = Guid.NewGuid.ToString

    Public wav1Defolt As String = Application.StartupPath & "\sound\wav1.wav"
    Public wav2Defolt As String = Application.StartupPath & "\sound\wav2.wav"
    Public wav3Defolt As String = Application.StartupPath & "\sound\wav3.wav"
    Public wav4Defolt As String = Application.StartupPath & "\sound\wav4.wav"
    Public wav5Defolt As String = Application.StartupPath & "\sound\wav5.wav"
    Public wav6Defolt As String = Application.StartupPath & "\sound\wav6.wav"
    Public wav7Defolt As String = Application.StartupPath & "\sound\wav7.wav"
    Public wav8Defolt As String = Application.StartupPath & "\sound\wav8.wav"

    ' Seconds, as frmMes's NumericUpDowns start.
    Public timming1Defolt As Integer = 10
    Public timming2Defolt As Integer = 10
    Public timming3Defolt As Integer = 2
    Public timming4Defolt As Integer = 10
    Public timming5Defolt As Integer = 2
    Public timming6Defolt As Integer = 0
    Public timming7Defolt As Integer = 2
    Public timming8Defolt As Integer = 10
    Public timming9Defolt As Integer = 90
    Public timming10_mDefolt As Integer = 1
    Public timming10_sDefolt As Integer = 30
    Public timming11Defolt As Integer = 30

    Public schemaPath1 As String = Application.StartupPath & "\plan.xsd"
    Public schemaPath2 As String = Application.StartupPath & "\sheet.xsd"
    Public actionName As String = Application.StartupPath & "\action.xml"
    Public printData As String = Application.StartupPath & "\print.dat"

    Public avtiontable As New DataTable
    Public formDatum() As String
    Public tabelDatum(,) As Object
    Public tableRow As Integer
    Public prin As New System.Drawing.Printing.PrintDocument

    ''' <summary>
    ''' Shows a preview of prin. Mono's preview prints through a status-dialog controller it finds
    ''' on the document, and the printer dialog's OK leaves one there, so a plain one is set first;
    ''' the preview leaves its own behind, so the printer's is put back after.
    ''' </summary>
    Public Function showPreview(ByVal dlg As PrintPreviewDialog) As DialogResult
        Dim printer As System.Drawing.Printing.PrintController = prin.PrintController
        prin.PrintController = New System.Drawing.Printing.StandardPrintController
        showPreview = dlg.ShowDialog()
        prin.PrintController = printer
    End Function

    ''' <summary>
    ''' Opens a web page in the browser. Mono's shell execute opens no URL, so there it goes to
    ''' xdg-open, as the desktop would.
    ''' </summary>
    Public Sub openPage(ByVal url As String)
        Try
            System.Diagnostics.Process.Start(url)
        Catch ex As System.ComponentModel.Win32Exception
            System.Diagnostics.Process.Start("xdg-open", url)
        End Try
    End Sub
End Module
