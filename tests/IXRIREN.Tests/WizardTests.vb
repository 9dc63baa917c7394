''' <summary>Job 2: the wizard from P1 to P5, with its refusals and P3's and P4's options.</summary>
Public Class WizardTests

    <Fact>
    Public Sub ElAsistenteLlegaAComenzarYRechazaLoQueFalta()
        IniciarServicio()
        Dim app As New App
        Dim drTraspaso = app.GetTraspasoAsync(New Guid(IdWizard)).Result
        Dim respuesta As DialogResult = DialogResult.OK
        Dim vistos = EnSta(Sub()
                               Dim w As New frmWizard(drTraspaso, app)
                               w.Show()
                               w.ButtonSiguiente.PerformClick()
                               Assert.Equal(frmWizard.Page.PInfo, w.Current)
                               Assert.Contains("49", w.PInfo.LabelPrecio.Text)
                               w.ButtonSiguiente.PerformClick()
                               Assert.Equal(frmWizard.Page.P2, w.Current)

                               ' Terms not accepted: the message and no move.
                               w.ButtonSiguiente.PerformClick()
                               Assert.Equal(frmWizard.Page.P2, w.Current)
                               w.P2.CheckBoxAceptoTerminosCondiciones.Checked = True
                               w.ButtonSiguiente.PerformClick()
                               Assert.Equal(frmWizard.Page.P3, w.Current)

                               ' All: the damaged company stays out; the one with no NIF blocks Next.
                               Dim filas = CType(w.P3.BindingSource1.DataSource, DataTable).Select()
                               Dim fila = Function(codigo As String) filas.First(Function(x) x("CODIGO").ToString() = codigo)
                               Assert.False(CBool(fila("00031")("SELECCIONADA")))
                               Assert.True(CBool(fila("00015")("SELECCIONADA")))
                               w.ButtonSiguiente.PerformClick()
                               Assert.Equal(frmWizard.Page.P3, w.Current)

                               ' Active only leaves out the company inactive everywhere.
                               w.P3.RadioGroupOpciones.SelectedIndex = 1
                               Assert.False(CBool(fila("00020")("SELECCIONADA")))
                               Assert.True(CBool(fila("00012")("SELECCIONADA")))

                               ' Custom clears all and unlocks mark/unmark, which marks the visible rows.
                               w.P3.RadioGroupOpciones.SelectedIndex = 2
                               Assert.True(filas.All(Function(x) Not CBool(x("SELECCIONADA"))))
                               Assert.True(w.P3.SimpleButtonMarcarDesmarcar.Enabled)
                               w.P3.SimpleButtonMarcarDesmarcar.PerformClick()
                               Assert.True(filas.All(Function(x) CBool(x("SELECCIONADA"))))
                               w.P3.SimpleButtonMarcarDesmarcar.PerformClick()
                               fila("00012")("SELECCIONADA") = True

                               ' No advisor company: No stays, Yes goes on.
                               respuesta = DialogResult.No
                               w.ButtonSiguiente.PerformClick()
                               Assert.Equal(frmWizard.Page.P3, w.Current)
                               respuesta = DialogResult.Yes
                               w.ButtonSiguiente.PerformClick()
                               Assert.Equal(frmWizard.Page.P4, w.Current)

                               ' P4: all years from the oldest database, recommended, or the custom year.
                               w.P4.RadioGroupOpciones.SelectedIndex = 0
                               Assert.Equal(2019, w.P4.FiscalYearFrom)
                               w.P4.RadioGroupOpciones.SelectedIndex = 1
                               Assert.Equal(Math.Max(2019, Date.Now.Year - If(Date.Now.Month > 6, 5, 6)), w.P4.FiscalYearFrom)
                               w.P4.RadioGroupOpciones.SelectedIndex = 2
                               Assert.True(w.P4.ComboBoxEdit1.Enabled)
                               w.P4.ComboBoxEdit1.SelectedIndex = 3
                               Assert.Equal(2022, w.P4.FiscalYearFrom)

                               w.ButtonSiguiente.PerformClick()
                               Assert.Equal(frmWizard.Page.P5, w.Current)
                               Assert.Equal("Comenzar", w.ButtonSiguiente.Text)
                               w.ButtonAnterior.PerformClick()
                               Assert.Equal(frmWizard.Page.P4, w.Current)
                           End Sub, Function(f) If(f.GetType().Name.Contains("MessageBox"), respuesta, CType(Nothing, DialogResult?)))
        ' The terms, the empty NIF, the damaged rows and the advisor question each showed a message.
        Assert.True(vistos.Where(Function(x) x.Contains("MessageBox")).Count() >= 5, String.Join("; ", vistos))
        ' P3 repaired the data under the wait dialog before listing the companies.
        Assert.Contains("MiTablaControl", File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sqlserver.json.journal")))
    End Sub

End Class
