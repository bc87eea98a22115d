' Reads the MemoryUsed figure of either a pivot cache or a pivot field and returns it as an
' integer script value. The MEF-exported resolver registers two read-only actions, one for each
' subject type. The choice between them rests on each action's CanHandle, which compares the
' previous result's type id with the action's own subject. Both actions read and wrap the property
' identically, so they differ only in the type they accept.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.resolvers


<Export(GetType(IElementResolver))> _
Public Class MemoryUsedResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Registration order is pivot cache first, then pivot field. Each CanHandle tests a
        ' different type id, so a given input matches only the action for its own type.
        Dim pivotcache_memoryused = New action_pivotcache_memoryused(Nothing)
        _actions.Add(pivotcache_memoryused)
        Dim pivotfield_memoryused = New action_pivotfield_memoryused(Nothing)
        _actions.Add(pivotfield_memoryused)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MemoryUsed"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject ids are joined with commas, one entry per registered action and in the
            ' same order.
            Return ExcelPivotCacheType.Id + "," + ExcelPivotFieldType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.memoryused"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "memoryused"
        End Get
    End Property

    Public Class action_pivotcache_memoryused
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Admits only a previous result tagged as a pivot cache.
            If accessor.prev.result.TypeId = ExcelPivotCacheType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.MemoryUsed
            ' There is no write branch. Even when the accessor is setting a value, Execute only
            ' reads MemoryUsed and returns it as an integer result.
            accessor.result = IntegerType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_pivotfield_memoryused
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Admits only a previous result tagged as a pivot field. A pivot cache input is left
            ' to the other action.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.MemoryUsed
            ' The read and wrap are the same as in the pivot cache action, so both subjects
            ' produce the same integer result type.
            accessor.result = IntegerType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
