' Reads or writes the UseLocalConnection flag on two Excel subject kinds: OLE DB connection
' objects and pivot caches. One action is registered per subject type, and each CanHandle matches
' the type id of the previous element's result. Execute branches on accessor.isSettingValue. A
' write takes the script's Boolean text, strips quotes and assigns it by late binding. A read
' wraps the current value as a Boolean result. Both paths mark the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class UseLocalConnectionResolver
    Inherits AbstractExcelResolver

    ' metadata part


    Protected Overrides Sub InitializeMetadata()

        Dim action_oledbconnection_uselocalconnection As New action_oledbconnection_uselocalconnection(ResolverActionAttributes.None)
        _actions.Add(action_oledbconnection_uselocalconnection)

        Dim action_pivotcache_uselocalconnection As New action_pivotcache_uselocalconnection(ResolverActionAttributes.None)
        _actions.Add(action_pivotcache_uselocalconnection)

    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UseLocalConnection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Comma-joined subject type ids, one for each of the two actions added in
            ' InitializeMetadata.
            Return ExcelOLEDBConnectionType.Id & "," & ExcelPivotCacheType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.uselocalconnection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "uselocalconnection"
        End Get
    End Property


    ' action part

    Public Class action_oledbconnection_uselocalconnection
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, BooleanType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Write path, taken when the script assigns to this member instead of reading it.
            If (accessor.isSettingValue) Then

                ' BooleanVal goes through UndoubleQuotes and stays a String; any conversion to the
                ' property's own type happens in the late-bound assignment below.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim __target As Object = accessor.prev.result.Obj

                __target.UseLocalConnection = val

                ' After a write the accessor carries the previous result, so the chain continues
                ' with the same connection object rather than a Boolean value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim __target As Object = accessor.prev.result.Obj

                Dim __result As Object = __target.UseLocalConnection()

                ' Read path: the current flag value comes back wrapped as a Boolean result.
                accessor.result = BooleanType.Result(__result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Class action_pivotcache_uselocalconnection
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, BooleanType.Id)

        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Same two branches as the OLE DB action, applied to a pivot cache object.
            If (accessor.isSettingValue) Then

                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim __target As Object = accessor.prev.result.Obj

                __target.UseLocalConnection = val

                ' As in the other action, a write leaves the pivot cache object as the result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim __target As Object = accessor.prev.result.Obj

                Dim __result As Object = __target.UseLocalConnection()

                accessor.result = BooleanType.Result(__result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class


End Class
