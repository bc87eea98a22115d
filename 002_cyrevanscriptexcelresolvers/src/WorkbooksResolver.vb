' Maps an Excel application object to its Workbooks collection for the script resolver chain. The
' single nested action accepts a previous result whose type id is the application type. It reads
' the Workbooks property from the wrapped object and stores it on the accessor as a
' workbooks-typed result. Unlike the plain Excel resolvers, this class derives from
' AbstractExcelCollectionResolver.
Imports System.ComponentModel.Composition
Imports System.Windows.Automation
Imports cyrevan.script.common
''' <summary>Represents the Workbooks Resolver.<para/></summary>
<Export(GetType(IElementResolver))>
Public Class WorkbooksResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        ' [Collection] workbooks
        Dim application_workbooks = New action_application_workbooks(0)
        ' This is the only action registered, so this resolver handles only application subjects.
        _actions.Add(application_workbooks)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Workbooks"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' CanHandle compares the previous result against this same id.
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelWorkbooksType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides any base Id; TypeId below returns this same string for instance access.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.workbooks"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "workbooks"
        End Get
    End Property

    ''' <summary>Represents the Workbooks Application Resolver Action.<para/></summary>
    Public Class action_application_workbooks
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelWorkbooksType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' A plain property read with no arguments; any parameters on the accessor are ignored.
            Dim result = obj.Workbooks
            accessor.result = ExcelWorkbooksType.Result(result)
            ' Marks the accessor as handled. The value returned is the same one stored in
            ' accessor.result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
