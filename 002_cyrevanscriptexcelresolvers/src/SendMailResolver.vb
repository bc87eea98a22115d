' Exposes the workbook SendMail call to scripts. The exported resolver registers one action. Its
' CanHandle accepts only a preceding result typed as an Excel workbook. Its Execute parses one to
' three accessor parameters and forwards them to SendMail on that workbook's object.
' InitializeMetadata fills _actions with this action and its Recipients, Subject and ReturnReceipt
' parameters, in the order Execute reads param1 to param3. The step hands back the workbook result
' unchanged rather than producing a new value.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class SendMailResolver : Inherits AbstractExcelResolver
    ''' <summary>
    ''' The base constructor receives the subject type id (workbook) and the declared result type id
    ''' (empty). The Nothing attributes are passed through from InitializeMetadata.
    ''' </summary>
    Public Class action_workbook_sendmail : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' Matching compares only the type id of the previous step's result, so this action applies
        ''' only when the chain has just produced a workbook.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' The branch is chosen by parameter count. With zero parameters, or more than three, no
        ''' branch runs, so accessor.result is returned as it already stood and resolved is not set
        ''' here.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has1Params Then '取参调用
                '取方法的实现对象
                Dim r = accessor.prev.result.Obj
                '解析第一个参数
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                '调用方法
                r.SendMail(p1)

                ' The workbook result is passed on as this step's value, so anything chained after
                ' SendMail still sees the same workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then '取参调用
                '取方法的实现对象
                Dim r = accessor.prev.result.Obj
                '解析第一个参数
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                '解析第二个参数
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                '调用方法
                r.SendMail(p1, p2)

                ' As in the one-parameter branch, the subject workbook, not a SendMail return
                ' value, becomes the result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then '取参调用
                '取方法的实现对象
                Dim r = accessor.prev.result.Obj
                '解析第一个参数
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                '解析第二个参数
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                '解析第三个参数
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                '调用方法
                r.SendMail(p1, p2, p3)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_sendmail As New action_workbook_sendmail(Nothing)
        ' Parameters are added in call order: Recipients corresponds to param1, Subject to param2
        ' and ReturnReceipt to param3.
        Dim _Recipients As New ElementResolverParameter("Recipients", ObjectType.Id, False)
        action_workbook_sendmail.Add(_Recipients)

        Dim _Subject As New ElementResolverParameter("Subject", ObjectType.Id, False)
        action_workbook_sendmail.Add(_Subject)

        Dim _ReturnReceipt As New ElementResolverParameter("ReturnReceipt", ObjectType.Id, False)
        action_workbook_sendmail.Add(_ReturnReceipt)

        ' Without this Add, the resolver would expose no action for workbooks.
        Me._actions.Add(action_workbook_sendmail)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SendMail"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sendmail"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sendmail"
        End Get
    End Property
End Class
