' Sets a licence row's Echeance field to the current date and time whenever the row changes while
' that field is empty.
Imports Dravetix.WPF.Licence.DataSet
Namespace Gravity.WPF.Licence.DataSet
    Partial Class DsLicence
        Partial Class TblLicenceDataTable

            Private Sub TblLicenceDataTable_TblLicenceRowChanged(ByVal sender As Object, ByVal e As DsLicence.TblLicenceRowChangeEvent) Handles Me.TblLicenceRowChanged
                ' Only DBNull is replaced, so a date that is already set is kept.
                If IsDBNull(e.Row("Echeance")) Then
                    e.Row("Echeance") = Date.Now
                End If
            End Sub

        End Class

    End Class
End Namespace
