' Resolves the Verb member on two kinds of OLE subject, each through its own action class.
' InitializeMetadata registers an OLE-format action whose argument is typed Object and an
' OLE-object action whose argument is typed as the OLE-verb enumeration. SubjectTypeIds lists both
' subject ids joined by a comma. Each action's CanHandle accepts only its own subject type id, so
' at most one of the two matches a given prior result. The OLE-format action calls Verb and hands
' the same subject on, while the OLE-object action returns Verb's result wrapped as an Object
' element.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class VerbResolver

    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_oleformat_verb As New action_oleformat_verb(ResolverActionAttributes.None)
        ' Each action gets its own parameter instance, named Verb in both cases but typed
        ' differently.
        Dim param1 As New ElementResolverParameter("Verb", ObjectType.Id, False)
        action_oleformat_verb.Add(param1)
        _actions.Add(action_oleformat_verb)

        Dim action_oleobject_verb As New action_oleobject_verb(ResolverActionAttributes.None)
        Dim param2 As New ElementResolverParameter("Verb", ExcelXlOLEVerbType.Id, False)
        action_oleobject_verb.Add(param2)
        _actions.Add(action_oleobject_verb)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Verb"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A comma-separated list with one id for each action registered above.
            Return ExcelOLEFormatType.Id & "," & ExcelOLEObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.verb"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "verb"
        End Get
    End Property

    Public Class action_oleformat_verb

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The declared output is EmptyType, in line with Execute producing no value of its own
            ' and passing the OLE-format subject on instead.
            MyBase.New("oleformat", attributes, ExcelOLEFormatType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' Zero or one argument is supported; any other count leaves accessor.result and
            ' accessor.resolved untouched.
            If accessor.Has0Params Then
                ' void method (enumerable or non-enumerable)
                Dim app = accessor.prev.result.Obj
                app.Verb()
                ' The call's return value is discarded and the previous result is passed on, so a
                ' following element still works on the OLE-format object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                ' void method (enumerable or non-enumerable)
                Dim app = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The single argument is parsed with ScriptUtils.ParseAccessorParam and then
                ' passed to Verb; the outcome is handled the same way as in the zero-argument
                ' branch.
                app.Verb(arg1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Class action_oleobject_verb

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The declared output is ObjectType, matching the ObjectType.Result wrapping in both
            ' branches of Execute.
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                ' Getter
                Dim app = accessor.prev.result.Obj
                ' With no argument, Verb's return value itself is wrapped as the Object result.
                Dim appname = app.Verb()
                accessor.result = ObjectType.Result(appname)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                ' Getter
                Dim app = accessor.prev.result.Obj
                Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim res As Object
                ' With one parsed argument, whatever Verb returns becomes the result; unlike the
                ' OLE-format action, the subject is not handed on.
                res = app.Verb(arg1)
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
