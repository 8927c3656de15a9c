Imports System.Reflection

' Pulsa el botón de un Form1 y responde a cada diálogo que abre, en orden: escribe la ruta
' que toca en el diálogo de fichero y lo acepta, o lo cancela si la ruta está vacía; acepta
' cada mensaje. Devuelve lo visto: el título de cada diálogo con el nombre que propone, y
' el texto de cada mensaje.
Module Dialogos

    Function Convertir(ParamArray rutas() As String) As List(Of String)
        Dim vistos As New List(Of String)
        Dim pendientes As New Queue(Of String)(rutas)
        Using form As New Form1, reloj As New Timer With {.Interval = 100}
            AddHandler reloj.Tick, Sub() Responder(form, pendientes, vistos)
            form.Show()
            reloj.Start()
            CType(form.Controls("Button1"), Button).PerformClick()
        End Using
        Return vistos
    End Function

    Private Sub Responder(form As Form1, pendientes As Queue(Of String), vistos As List(Of String))
        Dim dialogo As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f IsNot form AndAlso f.Visible)
        If dialogo Is Nothing Then Exit Sub
        Dim nombre As ComboBox = Buscar(Of ComboBox)(dialogo, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
        If nombre Is Nothing Then
            vistos.Add(dialogo.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialogo))
            Buscar(Of Button)(dialogo, Function(b) b.Text = "OK").PerformClick()
            Exit Sub
        End If
        vistos.Add(dialogo.Text & ": " & nombre.Text)
        Dim ruta As String = pendientes.Dequeue()
        If ruta = "" Then
            Buscar(Of Button)(dialogo, Function(b) b.Text = "Cancel").PerformClick()
        Else
            nombre.Text = ruta
            Buscar(Of Button)(dialogo, Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
        End If
    End Sub

    Private Function Buscar(Of T As Control)(padre As Control, condicion As Func(Of T, Boolean)) As T
        For Each hijo As Control In padre.Controls
            If TypeOf hijo Is T AndAlso condicion(hijo) Then Return hijo
            Dim encontrado As T = Buscar(hijo, condicion)
            If encontrado IsNot Nothing Then Return encontrado
        Next
        Return Nothing
    End Function

End Module
