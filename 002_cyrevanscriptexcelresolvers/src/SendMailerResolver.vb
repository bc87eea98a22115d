' Exposes the workbook SendMailer call to scripts through one action that applies when the
' previous result is an Excel workbook. Execute accepts zero, one or two accessor parameters,
' parses each, and forwards them to SendMailer on the workbook's object. It then passes the
' workbook result on unchanged. InitializeMetadata registers FileFormat and Priority in the same
' order Execute reads param1 and param2.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class SendMailerResolver : Inherits AbstractExcelResolver
    Public Class action_workbook_sendmailer : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' Matches only when the preceding result carries ExcelWorkbookType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Unlike SendMail, a call with no parameters is handled here. Three or more parameters
        ''' match no branch, leaving accessor.result as it was and resolved unset by this method.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then '无参调用
                '取方法的实现对象
                Dim r = accessor.prev.result.Obj

                '调用方法
                r.SendMailer()

                ' The subject workbook becomes the step's result, so the chain continues on the
                ' same workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then '取参调用
                '取方法的实现对象
                Dim r = accessor.prev.result.Obj
                '解析第一个参数
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                '调用方法
                r.SendMailer(p1)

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
                r.SendMailer(p1, p2)

                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_sendmailer As New action_workbook_sendmailer(Nothing)
        ' FileFormat is read from param1, so it must stay the first parameter added.
        Dim _Fileformat As New ElementResolverParameter("FileFormat", ObjectType.Id, False)
        action_workbook_sendmailer.Add(_Fileformat)

        ' Priority alone is declared with ExcelXlPriorityType.Id; FileFormat uses the generic
        ' ObjectType.Id.
        Dim _Priority As New ElementResolverParameter("Priority", ExcelXlPriorityType.Id, False)
        action_workbook_sendmailer.Add(_Priority)

        Me._actions.Add(action_workbook_sendmailer)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SendMailer"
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sendmailer"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sendmailer"
        End Get
    End Property
End Class
