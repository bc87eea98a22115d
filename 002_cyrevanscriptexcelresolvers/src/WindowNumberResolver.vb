' Exposes a window's WindowNumber value to scripts as an integer. The resolver is exported through
' MEF as an IElementResolver, and its initialization registers one action. That action accepts
' only a previous chain result whose type id is the Excel window type. It reads WindowNumber from
' that result's object and stores the wrapped integer on the accessor as the chain's new result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class WindowNumberResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered with the Readonly attribute, and Execute has no assignment branch, so this
        ' step only reads.
        Dim action1 As New action_window_windownumber([ResolverActionAttributes].Readonly)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "WindowNumber"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.windownumber"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "windownumber"
        End Get
    End Property

    Public Class action_window_windownumber
        Inherits ElementResolverAction
        Public Sub New(attributes As [ResolverActionAttributes])
            MyBase.New("window", attributes, ExcelWindowType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Exact string comparison of type ids; a subject of any other type, such as an
            ' application, makes this action return False.
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject_obj = accessor.prev.result.Obj
            Dim result_obj = subject_obj.WindowNumber

            ' The integer is wrapped with IntegerType.Result so its TypeId matches the
            ' ResultTypeIds this resolver declares.
            accessor.result = IntegerType.Result(result_obj)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
