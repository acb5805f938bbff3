<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: answers the modal message boxes, input boxes and file dialogs that the program shows while a
''' test runs, records their text, and closes them as a user would.
''' </summary>
Public Module Dialoghi
    Public Testi As New List(Of String)
    Public Risposta As DialogResult = DialogResult.OK
    Public Input As New Queue(Of String)
    Private WithEvents Timer1 As Timer

    Public Sub Avvia(RispostaMsg As DialogResult, ParamArray Valori() As String)
        Testi.Clear()
        Input.Clear()
        For Each v In Valori : Input.Enqueue(v) : Next
        Risposta = RispostaMsg
        ' A new timer on the test's own thread, whose message loop the dialogs run.
        Timer1?.Dispose()
        Timer1 = New Timer With {.Interval = 50}
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal Then Continue For
            Dim Caselle = f.Controls.OfType(Of TextBox)().ToList()
            Dim NomeFile = f.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
            If NomeFile IsNot Nothing AndAlso TypeOf f.AcceptButton Is Button AndAlso Input.Count > 0 Then
                ' A file dialog: the queued path goes into its file name box, then Open/Save.
                NomeFile.Text = Input.Dequeue()
                CType(f.AcceptButton, Button).PerformClick()
            ElseIf Caselle.Count > 0 AndAlso Input.Count > 0 Then
                Caselle(0).Text = Input.Dequeue()
                f.DialogResult = DialogResult.OK
            Else
                Dim Campo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Testi.Add(If(Campo IsNot Nothing, CStr(Campo.GetValue(f)), f.Text))
                f.DialogResult = Risposta
            End If
        Next
    End Sub
End Module
