' Adds to ParentResolver one nested action per Excel object kind, in alphabetical order from
' window to xpath. Each action steps from the object produced by the previous path step to that
' object's Parent. Apart from action_window_parent, whose part here holds only Execute, every
' action follows one pattern. Its constructor registers a step name with the kind's type id as
' input and ObjectType.Id as output. CanHandle accepts only when the previous result carries that
' exact type id. Execute reads Parent, wraps it with ObjectType.Result and marks the accessor
' resolved. The actions share no state, the accessor carries all input and output, and Execute
' assumes CanHandle has already accepted the same accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


Partial Public Class ParentResolver
    Inherits AbstractExcelResolver

    Partial Class action_window_parent
        Inherits ElementResolverAction

        ''' <summary>
        ''' Nothing here checks accessor.prev or its result for Nothing, so a call with no previous
        ''' step raises an exception on this first read instead of returning an empty result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Parent
            ' The parent is wrapped under the generic ObjectType id, so a step after this one sees
            ' ObjectType.Id rather than a specific Excel type id.
            accessor.result = ObjectType.Result(obj)
            ' resolved is set only after result is assigned, so the accessor is never left marked
            ' resolved while it still holds an older value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Steps from a windows collection result to its parent object.
    ''' </summary>
    Class action_windows_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Base arguments in order: step name, the caller's attributes unchanged, the type id
            ' accepted as input, and the type id produced, here the generic ObjectType.Id.
            MyBase.New("windows", attributes, ExcelWindowsType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Example: a previous result tagged ExcelWindowsType.Id returns True, while one tagged
            ' ExcelWorkbookType.Id returns False here and is the id action_workbook_parent checks
            ' for.
            If accessor.prev.result.TypeId = ExcelWindowsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Parent
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Moves from a workbook result up to its Parent and returns the container above the workbook
    ''' as a generic object.
    ''' </summary>
    Class action_workbook_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is compared and the wrapped object itself is not
            ' inspected, so a result tagged with this id reaches Execute whatever it holds.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Parent
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            ' The returned value is the same one stored in accessor.result, so a caller can read
            ' either.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent step for a single workbook connection, registered under the step name
    ''' workbookconnection.
    ''' </summary>
    Class action_workbookconnection_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbookconnection", attributes, ExcelWorkbookConnectionType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Ids are compared for equality on the whole id, so only a result carrying exactly
            ' ExcelWorkbookConnectionType.Id is accepted, and a workbooks result is left to
            ' action_workbooks_parent.
            If accessor.prev.result.TypeId = ExcelWorkbookConnectionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            ' Parent is read from whatever Obj holds; if the previous step left Obj as Nothing,
            ' this line raises an exception.
            Dim obj = prev.Parent
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent step for the workbooks collection.
    ''' </summary>
    Class action_workbooks_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Input kind is ExcelWorkbooksType.Id and output kind is ObjectType.Id; the attributes
            ' argument is forwarded as received.
            MyBase.New("workbooks", attributes, ExcelWorkbooksType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbooksType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            ' The output records no Excel kind for the parent; only ObjectType.Id travels with it.
            Dim obj = prev.Parent
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent step for one worksheet.
    ''' </summary>
    Class action_worksheet_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The fourth argument, ObjectType.Id, is the same output kind every constructor here
            ' declares, whatever its input kind.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The singular and plural worksheet kinds are told apart only by type id: this action
            ' accepts ExcelWorksheetType.Id, and action_worksheets_parent accepts
            ' ExcelWorksheetsType.Id.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Parent
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent step for the worksheet function object.
    ''' </summary>
    Class action_worksheetfunction_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' CanHandle depends only on accessor.prev; resolver, scope and context are accepted to
            ' fit the base signature but are not read.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            ' The value read here is wrapped as it is; no check is made that it is non-empty
            ' before it becomes the result.
            Dim obj = prev.Parent
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent step for the worksheets collection.
    ''' </summary>
    Class action_worksheets_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registered under the step name worksheets, with ExcelWorksheetsType.Id as the
            ' accepted input kind.
            MyBase.New("worksheets", attributes, ExcelWorksheetsType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            ' Execute does not repeat the type test, so it relies on the caller having checked
            ' CanHandle for this same accessor first.
            Dim obj = prev.Parent
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent step for a worksheet view.
    ''' </summary>
    Class action_worksheetview_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetview", attributes, ExcelWorksheetViewType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A previous result of any other kind, a plain worksheet included, makes this return
            ' False.
            If accessor.prev.result.TypeId = ExcelWorksheetViewType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Parent
            accessor.result = ObjectType.Result(obj)
            ' Marks this step finished; result already holds the wrapped parent at this point.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent step for an XML data binding.
    ''' </summary>
    Class action_xmldatabinding_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Input kind is ExcelXmlDataBindingType.Id; the output kind stays ObjectType.Id, as in
            ' the other constructors here.
            MyBase.New("xmldatabinding", attributes, ExcelXmlDataBindingType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlDataBindingType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            ' Any exception raised while reading Parent is not caught here and passes straight to
            ' the caller of Execute.
            Dim obj = prev.Parent
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent step for a single XML map.
    ''' </summary>
    Class action_xmlmap_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmlmap", attributes, ExcelXmlMapType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A single XML map and the XML maps collection are separated only by this id check:
            ' ExcelXmlMapType.Id here, ExcelXmlMapsType.Id in action_xmlmaps_parent.
            If accessor.prev.result.TypeId = ExcelXmlMapType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Parent
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent step for the XML maps collection.
    ''' </summary>
    Class action_xmlmaps_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmlmaps", attributes, ExcelXmlMapsType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlMapsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Parent
            ' The parent is wrapped afresh with ObjectType.Result, and nothing from the previous
            ' result except its object goes into the new result.
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent step for a single XML namespace.
    ''' </summary>
    Class action_xmlnamespace_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmlnamespace", attributes, ExcelXmlNamespaceType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts ExcelXmlNamespaceType.Id; the plural ExcelXmlNamespacesType.Id is the id
            ' action_xmlnamespaces_parent checks instead.
            If accessor.prev.result.TypeId = ExcelXmlNamespaceType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Parent
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent step for the XML namespaces collection.
    ''' </summary>
    Class action_xmlnamespaces_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares the XML namespaces collection as input; the result kind is the generic
            ' object type.
            MyBase.New("xmlnamespaces", attributes, ExcelXmlNamespacesType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlNamespacesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Parent
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent step for a single XML schema.
    ''' </summary>
    Class action_xmlschema_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmlschema", attributes, ExcelXmlSchemaType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Applies the same exact-id rule as the other CanHandle methods, keyed to
            ' ExcelXmlSchemaType.Id.
            If accessor.prev.result.TypeId = ExcelXmlSchemaType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Parent
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent step for the XML schemas collection.
    ''' </summary>
    Class action_xmlschemas_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmlschemas", attributes, ExcelXmlSchemasType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlSchemasType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            ' Reads Parent from the schemas collection object held by the previous result.
            Dim obj = prev.Parent
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parent step for an XPath object, the last kind handled in this part of ParentResolver.
    ''' </summary>
    Class action_xpath_parent
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registered under the step name xpath with ExcelXPathType.Id as input.
            MyBase.New("xpath", attributes, ExcelXPathType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXPathType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev = accessor.prev.result.Obj
            Dim obj = prev.Parent
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            ' Returns the wrapped parent that was also stored on the accessor.
            Return accessor.result
        End Function
    End Class

End Class
