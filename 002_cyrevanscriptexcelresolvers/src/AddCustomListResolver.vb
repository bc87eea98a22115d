' Provides the AddCustomList script element on the Excel Application value, forwarding one or two
' arguments to the application's AddCustomList call. Two parameters are declared, and Execute
' chooses the one- or two-argument form from how many arguments the accessor carries. The call's
' return value is not used; instead the step hands the previous application result forward, so a
' script can keep chaining on the same application.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class AddCustomListResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_application_addcustomlist As New action_application_addcustomlist(Nothing)

        ' ListArray and ByRow are declared in this order, so ListArray is param1 and ByRow is
        ' param2.
        Dim parm1 As New ElementResolverParameter("ListArray", ObjectType.Id, False)
        action_application_addcustomlist.Add(parm1)

        Dim parm2 As New ElementResolverParameter("ByRow", ObjectType.Id, False)
        action_application_addcustomlist.Add(parm2)

        _actions.Add(action_application_addcustomlist)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddCustomList"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addcustomlist"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addcustomlist"
        End Get
    End Property

    Public Class action_application_addcustomlist
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Has1Params is tested first, and a call with only ListArray leaves ByRow out of the
            ' call altogether.
            If accessor.Has1Params Then

                Dim sp As Object = accessor.prev.result.Obj
                Dim ListArray As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                sp.AddCustomList(ListArray)

                ' The step's result is the previous application result itself, not a new value.
                accessor.result = accessor.prev.result
                accessor.resolved = True


            ElseIf accessor.Has2Params Then

                ' In the two-argument form, ByRow is parsed from param2 and passed along with the
                ' list.
                Dim sp As Object = accessor.prev.result.Obj
                Dim ListArray As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ByRow As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                sp.AddCustomList(ListArray, ByRow)

                accessor.result = accessor.prev.result
                accessor.resolved = True

            End If


            ' If neither branch matched, for example with no arguments or more than two, nothing
            ' is called, resolved is not set here, and whatever accessor.result already held is
            ' returned.
            Return accessor.result

        End Function

    End Class

End Class
