Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
''' <summary>
''' The Export attribute publishes this class to MEF under the IElementResolver contract, so a
''' composition catalog that scans this assembly can discover it without any explicit registration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ServerTerminateResolver
Inherits AbstractExcelResolver
Sub New()
MyBase.New()
End Sub

    ''' <summary>
    ''' No parameters are added, so Execute reads neither param1 nor param2.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The action is built with Nothing for its attributes, and it is the only entry this
        ' method adds to _actions.
        Dim action_irtdserver_serverterminate As action_irtdserver_serverterminate = New action_irtdserver_serverterminate(Nothing)
        _actions.Add(action_irtdserver_serverterminate)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ServerTerminate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelIRtdServerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' An EmptyType result ends the chain instead of returning the server object.
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides any inherited Id, so the key is reached through the class name, and TypeId
    ''' forwards to this same shared value.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.serverterminate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ServerTerminateResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "serverterminate"
        End Get
    End Property

    Class action_irtdserver_serverterminate
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives a label, the attributes, the subject type id and the
            ' result type id, which is the same pair that SubjectTypeIds and ResultTypeIds report.
            MyBase.New("irtdserver", attributes, ExcelIRtdServerType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous element's result type id is checked, so a workbook or any other
            ' wrapped value gives False and this action is skipped.
            If accessor.prev.result.TypeId = ExcelIRtdServerType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Because obj is declared As Object, the call below is late bound and is resolved only
            ' at run time.
            Dim obj As Object = (accessor.prev.result.Obj)

            ' If this late-bound call throws, Execute exits before resolved is set to True.
            obj.ServerTerminate()

            accessor.result = EmptyType.Result()
            accessor.resolved = True
            ' The value returned is the same one just stored on the accessor, so callers can read
            ' it from either place.
            Return accessor.result
        End Function
    End Class
End Class
