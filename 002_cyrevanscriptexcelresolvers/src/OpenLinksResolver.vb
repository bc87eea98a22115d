' Exposes the workbook method OpenLinks to the script engine as the element "OpenLinks" with type
' id "excel.openlinks". The single action is registered by InitializeMetadata, and CanHandle
' accepts it only after an accessor that produced a workbook. Execute passes between one and three
' parsed arguments to a late-bound OpenLinks call. It then hands the same workbook result forward,
' so scripts can keep chaining on that workbook.
Imports System.Diagnostics.Contracts
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class OpenLinksResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The parameters Name, ReadOnly and Type are declared in the order in which Execute passes
    ''' param1 to param3.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' 把定义好的Actions加入到meta中
        Dim action_2 As New action_workbook_openlinks(Nothing)

        Dim param As IElementResolverParameter = New ElementResolverParameter("Name", StringType.Id, False)
        action_2.Add(param)

        param = New ElementResolverParameter("ReadOnly", ObjectType.Id, False)
        action_2.Add(param)

        param = New ElementResolverParameter("Type", ObjectType.Id, False)
        action_2.Add(param)

        Me._actions.Add(action_2)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "OpenLinks"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    ''' <summary>
    ''' EmptyType is reported because OpenLinks returns no value that this resolver keeps.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.openlinks"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return OpenLinksResolver.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "openlinks"
        End Get
    End Property

    '-----------------------------------------------
    ' Actions
    '-----------------------------------------------
    Public Class action_workbook_openlinks
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the label "workbook", the workbook type id as input
            ' and EmptyType as output.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)

        End Sub

        ''' <summary>
        ''' The action accepts only a previous result whose TypeId is the workbook type id. It reads
        ''' accessor.prev directly, so a preceding element is required.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True

            End If
            Return False
        End Function

        ''' <summary>
        ''' The three branches cover one, two and three arguments. Any other count leaves the
        ''' accessor unchanged and not marked resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.Has1Params Then
                Dim object1 As Object = accessor.prev.result.Obj

                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' This late-bound call is made only for its effect; any value it returns is not
                ' stored.
                object1.OpenLinks(p1)
                ' The previous workbook result is reused as this accessor's result, so a following
                ' element still sees the workbook type id even though the declared result type is
                ' EmptyType.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has2Params Then
                Dim object1 As Object = accessor.prev.result.Obj

                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                object1.OpenLinks(p1, p2)
                accessor.result = accessor.prev.result
                accessor.resolved = True

            ElseIf accessor.Has3Params Then
                Dim object1 As Object = accessor.prev.result.Obj

                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                object1.OpenLinks(p1, p2, p3)
                accessor.result = accessor.prev.result
                accessor.resolved = True

            End If
            ' When no argument count matched, the accessor's earlier result is returned as it was.
            Return accessor.result
        End Function

    End Class

End Class
