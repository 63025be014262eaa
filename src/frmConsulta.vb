''' <summary>
''' Lets the user filter the client list: on load every row of Clientes is shown, and its column
''' names fill the field box. Choosing a field reads that grid column's value type, which decides
''' the operators offered. The OK button then passes the field, operator, typed value and type name
''' to ClienteBLL and rebinds the grid to the result. tipoCampo carries the chosen field's type from
''' the selection handler to the button, so a field must be picked before a search runs.
''' </summary>
Public Class frmConsulta

    Dim tipoCampo As Type

    Private Sub frmConsulta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As DataSet
        ds = ConsultaNet.BLL.ClienteBLL.getClientes("Select * from Clientes")

        cboCampo.Items.Clear()

        For i As Integer = 0 To ds.Tables(0).Columns.Count - 1
            cboCampo.Items.Add(ds.Tables(0).Columns(i).ColumnName)
        Next

        gdvConsulta.AutoGenerateColumns = True
        gdvConsulta.DataSource = ds.Tables(0)
    End Sub

    Private Sub cboCampo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCampo.SelectedIndexChanged
        ' The combo index doubles as a grid column index, which holds because both lists come from
        ' the same table's columns in the same order.
        tipoCampo = gdvConsulta.Columns(cboCampo.SelectedIndex).ValueType

        If tipoCampo.ToString() = "System.Int32" Then
            cboParametro.Items.Clear()
            cboParametro.Items.Add("=")
            cboParametro.Items.Add(">")
            cboParametro.Items.Add(">=")
            cboParametro.Items.Add("<")
            cboParametro.Items.Add("<=")
            cboParametro.Items.Add("<>")
        End If

        ' Types other than Int32 and String leave the previous operator list in place.
        If tipoCampo.ToString() = "System.String" Then
            cboParametro.Items.Clear()
            cboParametro.Items.Add("=")
            cboParametro.Items.Add("Começa com")
            cboParametro.Items.Add("Termina em")
            cboParametro.Items.Add("Contém")
        End If
    End Sub

    Private Sub frmConsulta_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Answering No cancels the close; Yes lets it proceed.
        If MessageBox.Show("Deseja fechar o formulário", "Fechar Form", _
          MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.No Then
            e.Cancel = True

        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' No field chosen yet means no type, so nothing is searched.
        If tipoCampo Is Nothing Then Exit Sub

        Dim campo As String = cboCampo.Text
        Dim parametro As String = cboParametro.Text
        Dim tipo As String = tipoCampo.ToString()
        Dim valor As String = txtValor.Text
        Dim ds As DataSet

        ' Example: Começa com with O'Neil becomes "Like " with 'O''Neil%'; quotes are doubled and
        ' the value is wrapped only for the three Like options.
        If tipo = "System.String" Then
            If parametro = "Contém" Then
                parametro = "Like"
                valor = "'%" + valor.Replace("'", "''") + "%'"
            End If

            If parametro = "Começa com" Then
                parametro = "Like "
                valor = "'" + valor.Replace("'", "''") + "%'"
            End If

            If parametro = "Termina em" Then
                parametro = "Like "
                valor = "'%" + valor.Replace("'", "''") + "'"
            End If
        End If

        ds = ConsultaNet.BLL.ClienteBLL.pesquisaClientes(campo, parametro, valor, tipo)

        gdvConsulta.AutoGenerateColumns = True
        gdvConsulta.DataSource = ds.Tables(0)

    End Sub

End Class
