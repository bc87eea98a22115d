' Maps the RegisteredFunctions member of an Excel application object to a script element that
' accepts zero, one or two index arguments. InitializeMetadata records one action with two
' parameters, Index1 and Index2, both typed as generic objects. The action claims an accessor only
' when the previous element produced an Excel application. Execute picks the call form from the
' number of arguments the accessor carries and wraps whatever comes back as a plain object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RegisteredFunctionsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action1 As New action_application_registeredfunctions(0)

        ' Both indexes are declared as ObjectType, so the metadata asks for nothing narrower than
        ' a generic object for either of them.
        Dim param1 As New ElementResolverParameter("Index1", ObjectType.Id, False)
        action1.Add(param1)
        Dim param2 As New ElementResolverParameter("Index2", ObjectType.Id, False)
        action1.Add(param2)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RegisteredFunctions"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.registeredfunctions"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "registeredfunctions"
        End Get
    End Property

    Public Class action_application_registeredfunctions
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The branches are tested from zero arguments upward; with none, the member is read on
            ' the late-bound object without any arguments.
            If accessor.Has0Params Then

                Dim obj As Object = accessor.prev.result.Obj
                Dim retobj As Object = obj.RegisteredFunctions

                accessor.result = ObjectType.Result(retobj)
                accessor.resolved = True

            ElseIf accessor.Has1Params Then

                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' With one argument, the parsed value is passed as the single index of the
                ' late-bound member access.
                Dim retobj As Object = obj.RegisteredFunctions(param1)

                accessor.result = ObjectType.Result(retobj)
                accessor.resolved = True

            ElseIf accessor.Has2Params Then

                Dim obj As Object = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Both parsed values are passed positionally, so Index1 fills the first slot and
                ' Index2 the second.
                Dim retobj As Object = obj.RegisteredFunctions(param1, param2)

                accessor.result = ObjectType.Result(retobj)
                accessor.resolved = True

            End If

            ' If the accessor's argument count matches none of the three branches, nothing is
            ' called, resolved is left as it was, and whatever accessor.result already held is
            ' returned.
            Return accessor.result
        End Function

    End Class

End Class
