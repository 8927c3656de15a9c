Imports System.IO
Imports System.Text
Public Class Form1


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Lets the user pick one .csv file and hands its path to procesafichero; cancelling the
    ''' dialog, or getting an empty file name, does nothing.
    ''' </summary>
    Public Sub leercsv()
        Dim fichero As String = ""
        Dim dlg As New OpenFileDialog
        dlg.Filter = "Archivos csv|*.csv"
        dlg.Title = "Elige el archivo csv"
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            fichero = dlg.FileName
            If fichero <> "" Then
                procesafichero(fichero)
            End If
        End If


    End Sub
    ''' <summary>
    ''' Converts a CSV between the Spanish layout (";" separators, "," decimals) and the English
    ''' layout ("," separators, "." decimals). It works line by line into an in-memory buffer.
    ''' Nothing is written until every line has been read, and the result is saved only if the user
    ''' confirms the save dialog.
    ''' </summary>
    Private Sub procesafichero(ByVal fichero As String)
        Dim trIN As TextReader = Nothing
        Try
            trIN = New StreamReader(fichero, Encoding.Default)
            Dim tw As New StringWriter
            Dim idioma As String = "ES"
            Dim i As Integer = 3
            If (System.IO.Path.GetFileNameWithoutExtension(fichero).EndsWith("ES", True, System.Globalization.CultureInfo.CurrentCulture)) Then
                i = 0
            ElseIf (System.IO.Path.GetFileNameWithoutExtension(fichero).EndsWith("EN", True, System.Globalization.CultureInfo.CurrentCulture)) Then
                i = 1
            End If
            ' Once i is set (0 = Spanish input, 1 = English input), it stays for every later line.
            ' The filename suffix, matched case-insensitively, wins over content. Otherwise only
            ' the first line decides, and i = 3 means still undetermined.
            Do While trIN.Peek() <> -1
                Dim linea As String = trIN.ReadLine()
                Dim trocear() As String
                If i = 3 Then
                    ' A ";" anywhere in the first line marks the file as Spanish, so "1,5;2" is
                    ' read as Spanish.
                    If linea.Contains(";") Then
                        i = 0
                    ElseIf (linea.Contains(".") OrElse linea.Split(",").Length > 2) Then
                        i = 1
                    ElseIf (System.IO.Path.GetFileNameWithoutExtension(fichero).EndsWith("ES", True, System.Globalization.CultureInfo.CurrentCulture)) Then
                        i = 0
                    ElseIf (System.IO.Path.GetFileNameWithoutExtension(fichero).EndsWith("EN", True, System.Globalization.CultureInfo.CurrentCulture)) Then
                        i = 1
                    Else
                        ' The reader is closed and all buffered output is dropped, so no save
                        ' dialog appears.
                        MsgBox("No se puede determinar el idioma del csv. Renómbrelo como xxxEN.csv ó xxxES.csv para que el programa pueda identificarlo como inglés o español")
                        trIN.Close()
                        tw.Close()
                        Exit Sub
                    End If
                End If
                ' Commas become dots before the line is split on ";", so "1,5;2" gives "1.5,2".
                ' Replacing after joining would turn the new separators into dots too.
                If i = 0 Then
                    'idioma español
                    trocear = linea.Replace(",", ".").Split(";")
                    tw.WriteLine(String.Join(",", trocear))
                ElseIf (i = 1) Then
                    'idioma ingles
                    trocear = linea.Split(",")
                    ' Dots become commas only after joining with ";", so "1.5,2" gives "1,5;2".
                    tw.WriteLine(String.Join(";", trocear).Replace(".", ","))
                End If


            Loop
            ' The suffix is the target layout. "datos.csv" read as Spanish is offered as
            ' "datosEN.csv". An empty file leaves i = 3 and gets "ES".
            If i = 0 Then idioma = "EN"
            Dim sfdialog As New SaveFileDialog
            sfdialog.Filter = "Archivos csv|*.csv"
            ' The suffix is appended to the whole base name, so "ventasES.csv" read as Spanish is
            ' offered as "ventasESEN.csv".
            sfdialog.FileName = System.IO.Path.GetFileNameWithoutExtension(fichero) + idioma + ".csv"
            sfdialog.Title = "Guardar fichero csv"

            If sfdialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                If sfdialog.FileName <> "" Then
                    ' This uses the same system code page as the reader.
                    Dim outFile As StreamWriter = New StreamWriter(sfdialog.FileName, False, Encoding.Default)
                    ' The whole buffer is written in one go; passing False to the constructor
                    ' replaces any existing file instead of appending to it.
                    outFile.Write(tw.ToString())
                    outFile.Close()
                    MsgBox("Fichero guardado")
                End If
            End If
            ' The input file stays open until the save dialog has been closed.
            trIN.Close()
            tw.Close()

        Catch ex As Exception
            ' Any failure in opening, reading, converting or saving lands here; the exception's
            ' message is shown and the method ends.
            If trIN IsNot Nothing Then trIN.Close()
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Clicking the button starts the whole pick, convert and save sequence.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        leercsv()
    End Sub


    Private Sub LinkLabel1_LinkClicked_1(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Opens the link's address with the system's default handler.
        System.Diagnostics.Process.Start("http://www.ejemplo.example")
    End Sub

    Private Sub Label2_Click(sender As System.Object, e As System.EventArgs) Handles Label2.Click

    End Sub
End Class
