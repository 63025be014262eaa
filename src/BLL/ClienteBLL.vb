Namespace BLL

    Public Class ClienteBLL

        Public Shared Function getClientes(ByVal sql As String) As DataSet
            Return preencheDataSet(New SqlClient.SqlCommand(sql))
        End Function

        Public Shared Function pesquisaClientes(ByVal campo As String, ByVal parametro As String, ByVal valor As String, ByVal tipo As String) As DataSet
            ' Começa com, Termina em e Contém chegam do formulário com o padrão do Like já montado
            If parametro.StartsWith("Like") Then
                Return getClientes("Select * from Clientes where " & campo & " " & parametro & " " & valor)
            End If

            Dim cmd As New SqlClient.SqlCommand("Select * from Clientes where " & campo & " " & parametro & " @valor")
            If tipo = "System.Int32" Then
                cmd.Parameters.Add("@valor", SqlDbType.Int).Value = valor
            Else
                cmd.Parameters.Add("@valor", SqlDbType.NVarChar).Value = valor
            End If
            Return preencheDataSet(cmd)
        End Function

        Private Shared Function preencheDataSet(ByVal cmd As SqlClient.SqlCommand) As DataSet
            Dim ds As New DataSet
            Using con As New SqlClient.SqlConnection(My.Settings.conexaoBD)
                cmd.Connection = con
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                da.Fill(ds)
            End Using
            Return ds
        End Function

    End Class

End Namespace
