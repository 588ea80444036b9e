Namespace Cylaza.Mediware.CAS.Core
    Public Class InvestigationBLL
        Private Shared ReadOnly Columns() As String = {"PT_NO", "VSC_SLNO", "DO_CODE", "PHY_CONSULTANT", "PAT_TYPE", "PHY_DATE", "DIAGNOSIS", "MEDICATION",
            "NERVE1", "NERVE2", "NERVE3", "NERVE4", "NERVE5", "NERVE6", "NERVE7", "EMG", "POTEN1", "POTEN2", "POTEN3", "EEG"}

        ''' <summary>encode 0: the doctor's studies of the visit or admission, newest first; else that study alone. DOC_NAME is the consultant's.</summary>
        Public Function LoadElectroNeurophysiology(ByVal ptNo As String, ByVal visitNo As String, ByVal doCode As String, ByVal encode As Long) As DataTable
            ' The LEFT JOIN keeps studies whose consultant code has no DOCTOR row; their DOC_NAME
            ' is DBNull.
            Dim sql = "SELECT E.*, D.DOC_NAME FROM ELECTRO_NEURO E LEFT JOIN DOCTOR D ON D.DO_CODE = E.PHY_CONSULTANT "
            If encode = 0 Then
                ' PHY_CODE DESC breaks ties between studies on the same date.
                Return DBHelper.GetTable(sql & "WHERE E.PT_NO = @p0 AND E.VSC_SLNO = @p1 AND E.DO_CODE = @p2 ORDER BY E.PHY_DATE DESC, E.PHY_CODE DESC", ptNo, visitNo, doCode)
            End If
            ' A nonzero encode selects by PHY_CODE alone, ignoring patient, visit and doctor.
            Return DBHelper.GetTable(sql & "WHERE E.PHY_CODE = @p0", encode)
        End Function

        ''' <summary>Inserts the study where PHY_CODE is empty or 0, else updates that study; answers its code, "" where there is no such study.</summary>
        Public Function SaveElectroNeurophysiology(ByVal dto As ElectroNeurophysiologyDto) As String
            Dim values() As Object = {dto.PT_NO, dto.VSC_SLNO, dto.DO_CODE, dto.PHY_CONSULTANT, dto.PAT_TYPE, dto.PHY_DATE.ToString("yyyy-MM-dd"), dto.DIAGNOSIS, dto.MEDICATION,
                dto.NERVE1, dto.NERVE2, dto.NERVE3, dto.NERVE4, dto.NERVE5, dto.NERVE6, dto.NERVE7, dto.EMG, dto.POTEN1, dto.POTEN2, dto.POTEN3, dto.EEG, Val(dto.PHY_CODE)}
            ' Select's index overload yields "@p0" through "@p19", one name per column.
            Dim names = Columns.Select(Function(column, i) "@p" & i)
            ' Val reads the leading number of the text: "", Nothing or non-numeric text give 0 and
            ' insert, while "42" updates study 42.
            If Val(dto.PHY_CODE) = 0 Then
                Return DBHelper.GetValue("INSERT INTO ELECTRO_NEURO (" & String.Join(", ", Columns) & ") VALUES (" & String.Join(", ", names) & "); SELECT last_insert_rowid()", values) & ""
            End If
            ' The trailing SELECT returns a row only when that code exists. An unknown code yields
            ' Nothing, which & "" turns into "".
            Return DBHelper.GetValue("UPDATE ELECTRO_NEURO SET " & String.Join(", ", Columns.Zip(names, Function(column, name) column & " = " & name)) &
                                     " WHERE PHY_CODE = @p20; SELECT PHY_CODE FROM ELECTRO_NEURO WHERE PHY_CODE = @p20", values) & ""
        End Function
    End Class
End Namespace
