' The typed DataSet behind DsCountry1: the COUNTRY table, with the columns that OleDbDataAdapter1
' maps.
Public Class dsCountry
    Inherits DataSet

    Public ReadOnly COUNTRY As DataTable = Tables.Add("COUNTRY")

    Public Sub New()
        COUNTRY.Columns.Add("Area", GetType(Integer))
        COUNTRY.Columns.Add("Capital", GetType(String))
        COUNTRY.Columns.Add("Continent", GetType(String))
        COUNTRY.Columns.Add("id", GetType(Integer))
        COUNTRY.Columns.Add("Name", GetType(String))
        COUNTRY.Columns.Add("Population", GetType(Integer))
    End Sub
End Class
