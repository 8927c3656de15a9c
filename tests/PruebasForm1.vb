Imports System.IO
Imports System.Reflection

''' <summary>
''' Each test runs on a new instance, so every test gets its own empty temporary folder, and the
''' file-count checks only see what that test wrote.
''' </summary>
Public Class PruebasForm1

    ''' <summary>
    ''' The folder is created when the field is initialised, so it already exists before any test
    ''' writes to it.
    ''' </summary>
    Private ReadOnly carpeta As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly salida As String = Path.Combine(carpeta, "salida.csv")

    ''' <summary>
    ''' Writes the given lines to a file of that name in the test folder and returns its full path,
    ''' ready to queue for the open dialog.
    ''' </summary>
    Private Function Fichero(nombre As String, ParamArray lineas() As String) As String
        Dim ruta As String = Path.Combine(carpeta, nombre)
        File.WriteAllLines(ruta, lineas)
        Return ruta
    End Function

    <Fact>
    Public Sub ElProgramaAbreLaVentana()
        Dim textos As New List(Of String)
        ' The tick lambda reads the first open form's title and its controls' texts, then closes
        ' it so that the entry-point call can return.
        Using reloj As New Timer With {.Interval = 100}
            AddHandler reloj.Tick, Sub()
                                       Dim ventana As Form = Application.OpenForms(0)
                                       textos.Add(ventana.Text)
                                       textos.AddRange(From control As Control In ventana.Controls Select control.Text)
                                       ventana.Close()
                                   End Sub
            reloj.Start()
            ' The program's entry point is started with an empty argument array, just as a launch
            ' with no arguments.
            GetType(Form1).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
        End Using
        Assert.Equal("Conversor CSV", textos(0))
        Assert.Contains("Convertir CSV", textos)
        Assert.Contains("www.ejemplo.example", textos)
    End Sub

    <Fact>
    Public Sub EspanolPasaAIngles()
        ' Semicolon-separated values with decimal commas are expected to come out comma-separated
        ' with decimal points, so "1,5;2" becomes "1.5,2".
        Dim entrada As String = Fichero("datos.csv", "a;b", "1,5;2", "3,25;4")
        Dim vistos = Dialogos.Convertir(entrada, salida)
        ' The open dialog proposes no name, the save dialog proposes the input name plus "EN", and
        ' a confirmation message follows.
        Assert.Equal({"Elige el archivo csv: ", "Guardar fichero csv: datosEN.csv", "Fichero guardado"}, vistos)
        Assert.Equal({"a,b", "1.5,2", "3.25,4"}, File.ReadAllLines(salida))
    End Sub

    <Fact>
    Public Sub InglesPasaAEspanol()
        Dim entrada As String = Fichero("datos.csv", "a,b,c", "1.5,2")
        Dim vistos = Dialogos.Convertir(entrada, salida)
        Assert.Equal({"Elige el archivo csv: ", "Guardar fichero csv: datosES.csv", "Fichero guardado"}, vistos)
        Assert.Equal({"a;b;c", "1,5;2"}, File.ReadAllLines(salida))
    End Sub

    ' Las líneas van separadas por "|".
    <Theory>
    <InlineData("preciosEn.csv", "1,5;2", "preciosEnES.csv", "1;5;2")>
    <InlineData("preciosES.csv", "1.5,2", "preciosESEN.csv", "1.5.2")>
    <InlineData("precios.csv", "1.5", "preciosES.csv", "1,5")>
    <InlineData("precios.csv", "a;b|1.5,2", "preciosEN.csv", "a,b|1.5.2")>
    Public Sub DecideElSufijoOSiNoLaPrimeraLinea(nombre As String, lineas As String, ofrecido As String, convertidas As String)
        ' The expected results show that a name ending in "En" or "ES" sets the direction
        ' regardless of case. Without such an ending, the first line decides the direction.
        Dim vistos = Dialogos.Convertir(Fichero(nombre, lineas.Split("|")), salida)
        Assert.Equal("Guardar fichero csv: " & ofrecido, vistos(1))
        Assert.Equal(convertidas.Split("|"), File.ReadAllLines(salida))
    End Sub

    <Fact>
    Public Sub SinIdiomaAvisaYNoGuarda()
        Dim entrada As String = Fichero("datos.csv", "a,b", "1;2")
        ' Only one path is queued, so the second entry must be the warning and no save dialog may
        ' appear.
        Dim vistos = Dialogos.Convertir(entrada)
        Assert.Equal(2, vistos.Count)
        Assert.StartsWith("No se puede determinar el idioma del csv.", vistos(1))
        Assert.Equal({entrada}, Directory.GetFiles(carpeta))
    End Sub

    <Fact>
    Public Sub CancelarNoHaceNada()
        Dim entrada As String = Fichero("datos.csv", "a;b")
        ' An empty path cancels the open dialog, leaving only its title. The next call cancels at
        ' the save dialog instead.
        Assert.Equal({"Elige el archivo csv: "}, Dialogos.Convertir(""))
        Assert.Equal({"Elige el archivo csv: ", "Guardar fichero csv: datosEN.csv"}, Dialogos.Convertir(entrada, ""))
        Assert.Equal({entrada}, Directory.GetFiles(carpeta))
    End Sub

    <Fact>
    Public Sub ErrorDeLecturaSeMuestra()
        Dim entrada As String = Fichero("datos.csv", "a;b")
        Dim vistos As List(Of String)
        ' The exclusive lock makes reading the input fail while the conversion runs, and the shown
        ' error must name the path.
        Using New FileStream(entrada, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            vistos = Dialogos.Convertir(entrada)
        End Using
        Assert.Equal(2, vistos.Count)
        Assert.Contains(entrada, vistos(1))
    End Sub

    <Fact>
    Public Sub ElEnlaceAbreLaWebEnElNavegador()
        Dim anterior As String = Environment.CurrentDirectory
        ' The current directory is restored in Finally so other tests keep their own. The record
        ' file is expected in this folder.
        Environment.CurrentDirectory = carpeta
        Try
            Using form As New Form1
                form.Show()
                Dim enlace = CType(form.Controls("LinkLabel1"), LinkLabel)
                ' Calling the protected OnLinkClicked with the first link raises LinkClicked as a
                ' real click would.
                GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(enlace, {New LinkLabelLinkClickedEventArgs(enlace.Links(0))})
            End Using
        Finally
            Environment.CurrentDirectory = anterior
        End Try
        Dim apunte As String = Path.Combine(carpeta, "navegador.txt")
        ' This waits up to 50 × 100 ms for the record to end with a newline, then asserts
        ' regardless.
        For espera As Integer = 1 To 50
            If File.Exists(apunte) AndAlso File.ReadAllText(apunte).EndsWith(vbLf) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal({"http://www.ejemplo.example"}, File.ReadAllLines(apunte))
    End Sub

End Class
