Imports Xunit

''' <summary>
''' The SAT product-code search (productossat, CFDISAT33V20.buscaCodigoSat, CFDI33.buscaCodigoSat2)
''' against the index stand-in that .ci/run starts on port 8091 (stubs/SatSearch, setting
''' CFDI33_productossat_index).
''' </summary>
Public Class ProductosSatTests

    <Fact>
    Public Sub LaBusquedaDaClaveDescripcionYClasificacion()
        Dim rs As ADOR.Recordset = New SolbeTra.CFDISAT33V20().buscaCodigoSat("aspirina")
        Assert.Equal(1, rs.RecordCount)
        rs.MoveFirst()
        Assert.Equal("51142002", rs.Fields(0).Value)
        Assert.Equal("Ácido acetilsalicílico", rs.Fields(1).Value)
        Dim t As DataTable = New CFDI33.CFDI33().buscaCodigoSat2("tornillos tuercas")
        Assert.Equal({"31161504", "31161700"}, t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("producto"))).OrderBy(Function(s) s))
        Dim r0 = t.Select("producto = '31161504'")(0)
        Assert.Equal({"1", "31", "3116", "311615"}, {r0("tipo"), r0("division"), r0("grupo"), r0("clase")})
        Assert.Contains("""Restaurantes""", New CFDI33.productossat().SearchProductAsString("restaurantes"))
    End Sub

End Class
