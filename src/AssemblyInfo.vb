Public Class AssemblyInfo

    Private Shared _tpTipo As Type = GetType(Principal)

    ' Get the simple name of this assembly

    Public Shared ReadOnly Property AsmName() As String
        Get
            Return _tpTipo.Assembly.GetName.Name.ToString
        End Get
    End Property

    ' Get the fully qualified name of this assembly

    Public Shared ReadOnly Property AsmFQName() As String
        Get
            Return _tpTipo.Assembly.GetName.FullName.ToString
        End Get
    End Property

    ' Get the codebase for this assembly

    Public Shared ReadOnly Property CodeBase() As String
        Get
            Return _tpTipo.Assembly.CodeBase
        End Get
    End Property

    ' Get the copyright value for this assembly

    Public Shared ReadOnly Property Copyright() As String
        Get
            Dim tpc As Type = GetType(System.Reflection.AssemblyCopyrightAttribute)
            Dim aca As System.Reflection.AssemblyCopyrightAttribute
            Dim obo() As Object = _tpTipo.Assembly.GetCustomAttributes(tpc, False)
            aca = CType(obo(0), System.Reflection.AssemblyCopyrightAttribute)
            Return aca.Copyright
        End Get
    End Property

    ' Get the company name for this assembly

    Public Shared ReadOnly Property Company() As String
        Get
            Dim tpc As Type = GetType(System.Reflection.AssemblyCompanyAttribute)
            Dim aca As System.Reflection.AssemblyCompanyAttribute
            Dim obo() As Object = _tpTipo.Assembly.GetCustomAttributes(tpc, False)
            aca = CType(obo(0), System.Reflection.AssemblyCompanyAttribute)
            Return aca.Company
        End Get
    End Property

    ' Get the description for this assembly

    Public Shared ReadOnly Property Description() As String
        Get
            Dim tpc As Type = GetType(System.Reflection.AssemblyDescriptionAttribute)
            Dim aca As System.Reflection.AssemblyDescriptionAttribute
            Dim obo() As Object = _tpTipo.Assembly.GetCustomAttributes(tpc, False)
            aca = CType(obo(0), System.Reflection.AssemblyDescriptionAttribute)
            Return aca.Description
        End Get
    End Property

    ' Get the product name for this assembly

    Public Shared ReadOnly Property Product() As String
        Get
            Dim tpc As Type = GetType(System.Reflection.AssemblyProductAttribute)
            Dim aca As System.Reflection.AssemblyProductAttribute
            Dim obo() As Object = _tpTipo.Assembly.GetCustomAttributes(tpc, False)
            aca = CType(obo(0), System.Reflection.AssemblyProductAttribute)
            Return aca.Product
        End Get
    End Property

    ' Get the title of this assembly

    Public Shared ReadOnly Property Title() As String
        Get
            Dim tpc As Type = GetType(System.Reflection.AssemblyTitleAttribute)
            Dim obo() As Object = _tpTipo.Assembly.GetCustomAttributes(tpc, False)
            Dim aca As System.Reflection.AssemblyTitleAttribute = CType(obo(0), System.Reflection.AssemblyTitleAttribute)
            Return aca.Title
        End Get
    End Property

    ' Get the version of this assembly

    Public Shared ReadOnly Property Version() As String
        Get
            Return _tpTipo.Assembly.GetName.Version.ToString
        End Get
    End Property

End Class
