' Provides four count actions for CountResolver, one each for the worksheets, XML maps, XML
' namespaces and XML schemas collections. Each action accepts an accessor only when the previous
' step's result carries the matching collection type id. It then reads that object's Count member
' and stores it as an integer result on the accessor. The actions share no state; everything
' passes through the accessor, whose prev.result must already be filled by the step before.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types
Imports cyrevan.script.office.enums

Partial Public Class CountResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Counts a worksheets collection; the base constructor receives the action name, its
    ''' attributes, the subject type it works on and the integer result type.
    ''' </summary>
    Public Class action_worksheets_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheets", attributes, ExcelWorksheetsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the preceding result is typed as a worksheets collection, which leaves
        ''' the other collection types to the sibling count actions in this class.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Does not recheck the type, so it relies on CanHandle having accepted the accessor first.
        ''' It sets result and resolved on the accessor and returns that same result: a collection
        ''' holding 3 sheets yields an integer result of 3.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim app = accessor.prev.result.Obj
            Dim obj = app.Count

            accessor.result = IntegerType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Follows the worksheets action's pattern, keyed on the XML maps collection type instead.
    ''' </summary>
    Public Class action_xmlmaps_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmlmaps", attributes, ExcelXmlMapsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlMapsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim app = accessor.prev.result.Obj
            Dim obj = app.Count

            accessor.result = IntegerType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Follows the same pattern, keyed on the XML namespaces collection type; Execute again trusts
    ''' CanHandle for the type check.
    ''' </summary>
    Public Class action_xmlnamespaces_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmlnamespaces", attributes, ExcelXmlNamespacesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlNamespacesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim app = accessor.prev.result.Obj
            Dim obj = app.Count

            accessor.result = IntegerType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Follows the same pattern, keyed on the XML schemas collection type; an empty schemas
    ''' collection has a Count of 0, so the stored integer result is 0.
    ''' </summary>
    Public Class action_xmlschemas_count
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmlschemas", attributes, ExcelXmlSchemasType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlSchemasType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim app = accessor.prev.result.Obj
            Dim obj = app.Count

            accessor.result = IntegerType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
