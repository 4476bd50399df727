Option Explicit On

''' <summary>
''' Every property reads the assembly that contains frmMain, not the calling assembly.
''' </summary>
Public Class AssemblyInfo
    Private strVersion As String = "1.0.0.0"
    Private myType As Type = GetType(frmMain)

    Public ReadOnly Property AsmName() As String
        Get
            Return myType.Assembly.GetName.Name
        End Get
    End Property
    Public ReadOnly Property AsmFullName() As String
        Get
            Return Me.myType.Assembly.GetName.FullName
        End Get
    End Property
    Public ReadOnly Property CodeBase() As String
        Get
            Return Me.myType.Assembly.CodeBase
        End Get
    End Property

    ' Summary information
    Public ReadOnly Property Company() As String
        Get
            Dim t As Type = GetType(System.Reflection.AssemblyCompanyAttribute)
            Dim obj As Object() = Me.myType.Assembly.GetCustomAttributes(t, False)
            Dim attribute As System.Reflection.AssemblyCompanyAttribute = _
                CType(obj(0), System.Reflection.AssemblyCompanyAttribute)
            Return attribute.Company
        End Get
    End Property
    Public ReadOnly Property Copyright() As String
        Get
            Dim t As Type = GetType(System.Reflection.AssemblyCopyrightAttribute)
            Dim obj As Object() = Me.myType.Assembly.GetCustomAttributes(t, False)
            Dim attribute As System.Reflection.AssemblyCopyrightAttribute = _
                CType(obj(0), System.Reflection.AssemblyCopyrightAttribute)
            Return attribute.Copyright
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Dim t As Type = GetType(System.Reflection.AssemblyDescriptionAttribute)
            Dim obj As Object() = Me.myType.Assembly.GetCustomAttributes(t, False)
            Dim attribute As System.Reflection.AssemblyDescriptionAttribute = _
                CType(obj(0), System.Reflection.AssemblyDescriptionAttribute)
            Return attribute.Description
        End Get
    End Property
    Public ReadOnly Property Product() As String
        Get
            Dim t As Type = GetType(System.Reflection.AssemblyProductAttribute)
            Dim obj As Object() = Me.myType.Assembly.GetCustomAttributes(t, False)
            Dim attribute As System.Reflection.AssemblyProductAttribute = _
                CType(obj(0), System.Reflection.AssemblyProductAttribute)
            Return attribute.Product
        End Get
    End Property
    Public ReadOnly Property Title() As String
        Get
            Dim t As Type = GetType(System.Reflection.AssemblyTitleAttribute)
            Dim obj As Object() = Me.myType.Assembly.GetCustomAttributes(t, False)
            Dim attribute As System.Reflection.AssemblyTitleAttribute = _
                CType(obj(0), System.Reflection.AssemblyTitleAttribute)
            Return attribute.Title
        End Get
    End Property
    ''' <summary>
    ''' Returns the fixed text in strVersion, not the version number stored in the assembly.
    ''' </summary>
    Public ReadOnly Property Version() As String
        Get
            Return Me.strVersion
        End Get
    End Property


End Class
