' Adds a read-only XPath step to script chains whose previous element is an Excel list column or
' an Excel range. The Export attribute publishes the class to a MEF container as an
' IElementResolver. InitializeMetadata registers one action per subject type. When a step is
' resolved, each action's CanHandle checks the type id of the previous result. Execute then reads
' XPath from the wrapped object by late binding and stores the wrapped value on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XPathResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Each action matches a single subject type, so the two actions together cover both ids
        ' listed in SubjectTypeIds.
        Dim action0 = New action_listcolumn_xpath(ResolverActionAttributes.None)
        _actions.Add(action0)

        Dim action1 = New action_range_xpath(ResolverActionAttributes.None)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XPath"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list of the two subject ids, one for each action registered in
            ' InitializeMetadata.
            Return ExcelListColumnType.Id & "," & ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXPathType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xpath"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' The instance TypeId returns the shared Id, so static and per-instance lookups give
            ' the same key.
            Return Id ' "excel.xpath"
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xpath"
        End Get
    End Property

    Class action_listcolumn_xpath : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listcolumn", attributes, ExcelListColumnType.Id, ExcelXPathType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only when the element before this step produced a list column; parameters
            ' and assignment are not considered.
            If accessor.prev.result.TypeId = ExcelListColumnType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Because o is typed Object, XPath is found at run time by late binding on the wrapped
            ' object, so a missing member fails here rather than at compile time.
            Dim retObj = o.XPath
            accessor.result = ExcelXPathType.Result(retObj)
            accessor.resolved = True
            ' The wrapped value is both stored on the accessor and returned, so callers can read
            ' it from either place.
            Return accessor.result
        End Function
    End Class

    Class action_range_xpath : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelXPathType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o As Object = accessor.prev.result.Obj
            ' Same late-bound read as the list column action, applied to the object wrapped by a
            ' range result.
            Dim retObj = o.XPath
            accessor.result = ExcelXPathType.Result(retObj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
