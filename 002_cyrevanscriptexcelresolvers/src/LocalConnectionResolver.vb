' Maps the LocalConnection property of two different Excel objects, an OLE DB connection and a
' pivot cache, onto one script resolver exported for composition. InitializeMetadata registers one
' action per subject type, and SubjectTypeIds lists the same two type ids joined by a comma. For
' each step, CanHandle picks the action whose subject type id equals the type id of the previous
' result. Both actions share the same get/set logic. They read or write the property on the
' wrapped object and produce an object-typed result on read.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class LocalConnectionResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim actionOledbconnection = New action_oledbconnection_localconnection(Nothing)
        ' Each action's CanHandle tests one subject type id. A previous result of the pivot-cache
        ' type is therefore rejected by the OLE DB action and accepted by this second one.
        _actions.Add(actionOledbconnection)
        Dim actionPivotcache = New action_pivotcache_localconnection(Nothing)
        _actions.Add(actionPivotcache)
        
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            return "LocalConnection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelOLEDBConnectionType.Id + "," + ExcelPivotCacheType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            return "excel.localconnection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            return Id
        End Get
    End Property

    
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            return "localconnection"
        End Get
    End Property

    
    Class action_oledbconnection_localconnection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledbconnection", attributes, ExcelOLEDBConnectionType.Id, ObjectType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As boolean
            If (accessor.prev.result.TypeId = ExcelOLEDBConnectionType.Id) Then
                Return True
            Else
                return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As object
            If (accessor.isSettingValue) Then
                ' The value is taken from AnyVal rather than a typed getter. It then goes through
                ' UndoubleQuotes and is held as a String before assignment.
                Dim str As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim apply = accessor.prev.result.Obj
                apply.LocalConnection = str

                ' After a write the step yields the subject object itself, so the expression's
                ' value is the connection, not the new string.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim apply = accessor.prev.result.Obj
                Dim value = apply.LocalConnection


                ' On read the property value is wrapped as an ObjectType result, whatever its
                ' run-time type.
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    
    End Class

    Class action_pivotcache_localconnection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, ObjectType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As boolean
            If (accessor.prev.result.TypeId = ExcelPivotCacheType.Id) Then
                Return True
            Else
                return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As object
            If (accessor.isSettingValue) Then
                ' Uses the same conversion as the OLE DB action: the AnyVal value goes through
                ' UndoubleQuotes, is stored as a String and is assigned to LocalConnection on the
                ' pivot cache.
                Dim str As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim apply = accessor.prev.result.Obj
                apply.LocalConnection = str

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim apply = accessor.prev.result.Obj
                Dim value = apply.LocalConnection


                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    
    End Class

End Class
