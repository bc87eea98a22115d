' Gives scripts access to the FileConverters member of the Excel application object with zero, one
' or two index arguments, and wraps the returned value as a generic object result.
' InitializeMetadata registers one action that declares the two parameters Index1 and Index2. At
' run time, Execute checks how many parameters the accessor actually carries and forwards exactly
' that many to the late-bound call. There is no setter branch, so the element is read-only.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class FileConvertersResolver
    Inherits AbstractExcelResolver

    Public Class action_application_fileconverters
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]

            ' Branches are tested in ascending count. With three or more parameters none of them
            ' matches: resolved is left untouched, and the method returns whatever accessor.result
            ' already held.
            If accessor.Has0Params() Then
                Dim oo1 As Object = accessor.prev.result.Obj
                Dim I1 As Object = oo1.FileConverters
                accessor.result = ObjectType.Result(I1)
                accessor.resolved = True
            ElseIf accessor.Has1Params() Then
                Dim oo1 As Object = accessor.prev.result.Obj
                ' Each raw parameter goes through ScriptUtils.ParseAccessorParam before it is
                ' handed to the late-bound indexer. For example, an accessor with two parameters
                ' skips the first two branches and ends up calling FileConverters(Index1, Index2).
                Dim Index1 As [Object] = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim I1 As Object = oo1.FileConverters(Index1)
                accessor.result = ObjectType.Result(I1)
                accessor.resolved = True
            ElseIf accessor.Has2Params() Then
                Dim oo1 As Object = accessor.prev.result.Obj
                Dim Index1 As [Object] = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Index2 As [Object] = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim I1 As Object = oo1.FileConverters(Index1, Index2)
                accessor.result = ObjectType.Result(I1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim oo1 As New action_application_fileconverters(Nothing)
        ' The declaration order matches the order Execute reads the parameters: param1 feeds
        ' Index1 and param2 feeds Index2.
        Dim Index1 As New ElementResolverParameter("Index1", ObjectType.Id, False)
        oo1.Add(Index1)
        Dim Index2 As New ElementResolverParameter("Index2", ObjectType.Id, False)
        oo1.Add(Index2)
        _actions.Add(oo1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FileConverters"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fileconverters"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fileconverters"
        End Get
    End Property
End Class
