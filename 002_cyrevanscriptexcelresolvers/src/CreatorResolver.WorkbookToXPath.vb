' Supplies one resolver action per Excel object kind, and each action turns the previous step's
' object into that object's Creator value. Every action runs the same two steps. CanHandle accepts
' the accessor only when the TypeId of accessor.prev.result equals the action's subject type.
' Execute does not repeat that check: it reads Creator from the wrapped object by late binding,
' wraps it as an ExcelXlCreatorType result, stores it in accessor.result, sets accessor.resolved
' and returns the same result. The actions hold no fields of their own, so all state passes
' through the accessor, and Option Strict Off is what allows Creator to be read from a value typed
' Object.
Option Explicit On
Option Strict Off


Imports System.ComponentModel.Composition

Imports UIAOffice.com.ms.win32
Imports UIAOffice.com.ms.vsto.runtime

Imports cyrevan.script.common


Partial Public Class CreatorResolver
    Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver


#Region " action_workbook_creator "

    Partial Public Class action_workbook_creator
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' Accepts the accessor only when the previous step produced a workbook. The test compares
        ''' the TypeId string of accessor.prev.result and ignores the other parameters, so an object
        ''' carried under any other type id is refused even if it has a Creator member.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                            ByVal scope As cyrevan.script.common.Scope,
                                            ByVal context As cyrevan.script.common.ElementContext,
                                            ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' In Visual Basic, = binds tighter than Not, so this reads Not (TypeId =
            ' ExcelWorkbookType.Id) and returns False on any mismatch.
            If (Not accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Obj is the raw object wrapped by the step before. Because it is typed Object, the
            ' Creator access on the next line is resolved at run time rather than checked at
            ' compile time.
            Dim obj_1 As Object = accessor.prev.result.Obj
            ' This is a late-bound read. If the wrapped object has no Creator member, the runtime
            ' throws here, before result or resolved are touched, so the accessor is left exactly
            ' as it was.
            Dim obj As Object = obj_1.Creator

            ' Wrapping with ExcelXlCreatorType.Result gives the output the same type id that the
            ' constructors below declare as their result type.
            accessor.result = ExcelXlCreatorType.Result(obj)
            ' The flag is set only after result has been assigned, so an exception above never
            ' marks the accessor resolved without a new result.
            accessor.resolved = True

            ' The returned object is the same instance stored in accessor.result, so a caller may
            ' read either one.
            Return accessor.result
        End Function

    End Class 'action_workbook_creator

#End Region

#Region " action_workbookconnection_creator "

    ''' <summary>
    ''' Maps a workbook connection to its Creator value. The steps match the workbook action, and
    ''' only the accepted type id differs.
    ''' </summary>
    Public Class action_workbookconnection_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' Base constructor arguments, in order: a lowercase tag naming the subject, the
            ' caller's attributes passed through unchanged, the subject type id that CanHandle
            ' tests, and ExcelXlCreatorType.Id as the type Execute produces.
            MyBase.New("workbookconnection", attributes, ExcelWorkbookConnectionType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                            ByVal scope As cyrevan.script.common.Scope,
                                            ByVal context As cyrevan.script.common.ElementContext,
                                            ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' This id must stay equal to the subject id passed to MyBase.New. If the two drift
            ' apart, the action is declared for one type but accepts another.
            If (Not accessor.prev.result.TypeId = ExcelWorkbookConnectionType.Id) Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj_1 As Object = accessor.prev.result.Obj
            Dim obj As Object = obj_1.Creator
            accessor.result = ExcelXlCreatorType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class 'action_workbookconnection_creator

#End Region

#Region " action_workbooks_creator "

    ''' <summary>
    ''' Accepts the workbooks collection. ExcelWorkbooksType.Id is what separates it from the
    ''' single-workbook action above.
    ''' </summary>
    Public Class action_workbooks_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("workbooks", attributes, ExcelWorkbooksType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                            ByVal scope As cyrevan.script.common.Scope,
                                            ByVal context As cyrevan.script.common.ElementContext,
                                            ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A single workbook result has a different id and is refused here; only
            ' action_workbook_creator accepts it.
            If (Not accessor.prev.result.TypeId = ExcelWorkbooksType.Id) Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj_1 As Object = accessor.prev.result.Obj
            ' Creator is read from the collection object itself, so no item is indexed and the
            ' collection's contents play no part.
            Dim obj As Object = obj_1.Creator
            accessor.result = ExcelXlCreatorType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class 'action_workbooks_creator

#End Region

#Region " action_worksheet_creator "

    ''' <summary>
    ''' Accepts a single worksheet result and yields that worksheet's Creator value.
    ''' </summary>
    Public Class action_worksheet_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                            ByVal scope As cyrevan.script.common.Scope,
                                            ByVal context As cyrevan.script.common.ElementContext,
                                            ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only ids are compared and Obj is not inspected. A worksheet-typed result whose Obj
            ' is Nothing therefore passes this test and fails later, in Execute.
            If (Not accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim obj_1 As Object = accessor.prev.result.Obj
            ' When Obj is Nothing, this late-bound access throws a NullReferenceException instead
            ' of producing a result.
            Dim obj As Object = obj_1.Creator


            accessor.result = ExcelXlCreatorType.Result(obj)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class 'action_worksheet_creator

#End Region

#Region " action_worksheetfunction_creator "

    ''' <summary>
    ''' Accepts the worksheet-function object, the same subject type that CritBinomResolver's action
    ''' accepts. Here only its Creator property is read.
    ''' </summary>
    Public Class action_worksheetfunction_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                            ByVal scope As cyrevan.script.common.Scope,
                                            ByVal context As cyrevan.script.common.ElementContext,
                                            ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (Not accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj_1 As Object = accessor.prev.result.Obj
            ' No accessor parameters are read, so values supplied in param1 or later have no
            ' effect on this action.
            Dim obj As Object = obj_1.Creator
            accessor.result = ExcelXlCreatorType.Result(obj)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class 'action_worksheetfunction_creator

#End Region

#Region " action_worksheets_creator "

    ''' <summary>
    ''' Accepts the worksheets collection, paired with action_worksheet_creator in the same way that
    ''' the workbooks action is paired with the workbook action.
    ''' </summary>
    Public Class action_worksheets_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("worksheets", attributes, ExcelWorksheetsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                            ByVal scope As cyrevan.script.common.Scope,
                                            ByVal context As cyrevan.script.common.ElementContext,
                                            ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (Not accessor.prev.result.TypeId = ExcelWorksheetsType.Id) Then Return False
            Return True
        End Function


        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj_1 As Object = accessor.prev.result.Obj
            Dim obj As Object = obj_1.Creator

            ' The action stores nothing on its own instance. One instance can therefore serve many
            ' accessors, and each call reads Creator afresh.
            accessor.result = ExcelXlCreatorType.Result(obj)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class 'action_worksheets_creator

#End Region

#Region " action_worksheetview_creator "

    ''' <summary>
    ''' Accepts a worksheet view object and produces its Creator value wrapped as an
    ''' ExcelXlCreatorType result.
    ''' </summary>
    Public Class action_worksheetview_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The tag is the lowercase form of the subject, here worksheetview for
            ' ExcelWorksheetViewType. Adding a new subject means changing this tag, this id and
            ' the id in CanHandle together.
            MyBase.New("worksheetview", attributes, ExcelWorksheetViewType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                            ByVal scope As cyrevan.script.common.Scope,
                                            ByVal context As cyrevan.script.common.ElementContext,
                                            ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (Not accessor.prev.result.TypeId = ExcelWorksheetViewType.Id) Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj_1 As Object = accessor.prev.result.Obj
            Dim obj As Object = obj_1.Creator
            accessor.result = ExcelXlCreatorType.Result(obj)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class 'action_worksheetview_creator

#End Region

#Region " action_xmldatabinding_creator "

    ''' <summary>
    ''' Accepts an XML data binding object. The steps are identical to the workbook action.
    ''' </summary>
    Public Class action_xmldatabinding_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("xmldatabinding", attributes, ExcelXmlDataBindingType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                             ByVal scope As cyrevan.script.common.Scope,
                                             ByVal context As cyrevan.script.common.ElementContext,
                                             ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The resolver, scope and context arguments play no part in the decision; only the
            ' previous result's type id counts.
            If (Not accessor.prev.result.TypeId = ExcelXmlDataBindingType.Id) Then Return False
            Return True
        End Function


        ''' <summary>
        ''' Execute does not test the type again. Called on an accessor that CanHandle would refuse,
        ''' it still tries to read Creator from whatever object the accessor holds.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object


            Dim obj_1 As Object = accessor.prev.result.Obj
            Dim obj As Object = obj_1.Creator
            accessor.result = ExcelXlCreatorType.Result(obj)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class 'action_xmldatabinding_creator

#End Region

#Region " action_xmlmap_creator "

    ''' <summary>
    ''' Accepts a single XML map. A result typed as the XML maps collection is handled by the next
    ''' class instead.
    ''' </summary>
    Public Class action_xmlmap_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("xmlmap", attributes, ExcelXmlMapType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                             ByVal scope As cyrevan.script.common.Scope,
                                             ByVal context As cyrevan.script.common.ElementContext,
                                             ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' String equality on the type id decides acceptance, so the subject id here must be
            ' spelled exactly as the one the previous step attached.
            If (Not accessor.prev.result.TypeId = ExcelXmlMapType.Id) Then Return False
            Return True
        End Function


        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim obj_1 As Object = accessor.prev.result.Obj
            Dim obj As Object = obj_1.Creator
            accessor.result = ExcelXlCreatorType.Result(obj)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class 'action_xmlmap_creator

#End Region

#Region " action_xmlmaps_creator "

    ''' <summary>
    ''' Accepts the XML maps collection. Creator is read from the collection, not from any map in
    ''' it.
    ''' </summary>
    Public Class action_xmlmaps_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("xmlmaps", attributes, ExcelXmlMapsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                             ByVal scope As cyrevan.script.common.Scope,
                                             ByVal context As cyrevan.script.common.ElementContext,
                                             ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (Not accessor.prev.result.TypeId = ExcelXmlMapsType.Id) Then Return False
            Return True
        End Function


        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj_1 As Object = accessor.prev.result.Obj
            Dim obj As Object = obj_1.Creator
            accessor.result = ExcelXlCreatorType.Result(obj)
            ' Execute changes only result and resolved; accessor.prev and the parameters are left
            ' untouched.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class 'action_xmlmaps_creator

#End Region

#Region " action_xmlnamespace_creator "

    ''' <summary>
    ''' Accepts a single XML namespace object and produces its Creator value.
    ''' </summary>
    Public Class action_xmlnamespace_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("xmlnamespace", attributes, ExcelXmlNamespaceType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                             ByVal scope As cyrevan.script.common.Scope,
                                             ByVal context As cyrevan.script.common.ElementContext,
                                             ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (Not accessor.prev.result.TypeId = ExcelXmlNamespaceType.Id) Then Return False
            Return True
        End Function


        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' The previous result's Obj is read once and used only for this one property access.
            Dim obj_1 As Object = accessor.prev.result.Obj
            Dim obj As Object = obj_1.Creator
            accessor.result = ExcelXlCreatorType.Result(obj)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class 'action_xmlnamespace_creator

#End Region

#Region " action_xmlnamespaces_creator "

    ''' <summary>
    ''' Accepts the XML namespaces collection. Its id differs from the single-namespace action, so
    ''' the two never accept the same input.
    ''' </summary>
    Public Class action_xmlnamespaces_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("xmlnamespaces", attributes, ExcelXmlNamespacesType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                             ByVal scope As cyrevan.script.common.Scope,
                                             ByVal context As cyrevan.script.common.ElementContext,
                                             ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (Not accessor.prev.result.TypeId = ExcelXmlNamespacesType.Id) Then Return False
            Return True
        End Function


        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim obj_1 As Object = accessor.prev.result.Obj
            Dim obj As Object = obj_1.Creator
            ' The output type is fixed to ExcelXlCreatorType whatever the subject, so every action
            ' in this class produces the same type of result.
            accessor.result = ExcelXlCreatorType.Result(obj)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class 'action_xmlnamespaces_creator

#End Region

#Region " action_xmlschema_creator "

    ''' <summary>
    ''' Accepts a single XML schema object. The subject id is set in the constructor and repeated in
    ''' CanHandle.
    ''' </summary>
    Public Class action_xmlschema_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("xmlschema", attributes, ExcelXmlSchemaType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                            ByVal scope As cyrevan.script.common.Scope,
                                            ByVal context As cyrevan.script.common.ElementContext,
                                            ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If (Not accessor.prev.result.TypeId = ExcelXmlSchemaType.Id) Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim obj_1 As Object = accessor.prev.result.Obj
            ' If reading Creator throws, the exception leaves Execute before any assignment and
            ' reaches the caller unchanged.
            Dim obj As Object = obj_1.Creator
            accessor.result = ExcelXlCreatorType.Result(obj)
            accessor.resolved = True

            Return accessor.result
        End Function 'Execute

    End Class 'action_xmlschema_creator

#End Region

#Region " action_xmlschemas_creator "

    ''' <summary>
    ''' Accepts the XML schemas collection and produces its Creator value.
    ''' </summary>
    Public Class action_xmlschemas_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("xmlschemas", attributes, ExcelXmlSchemasType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                            ByVal scope As cyrevan.script.common.Scope,
                                            ByVal context As cyrevan.script.common.ElementContext,
                                            ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Returns True only on an exact id match; every other type id returns False.
            If (Not accessor.prev.result.TypeId = ExcelXmlSchemasType.Id) Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim obj_1 As Object = accessor.prev.result.Obj
            Dim obj As Object = obj_1.Creator
            accessor.result = ExcelXlCreatorType.Result(obj)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class 'action_xmlschemas_creator

#End Region

#Region " action_xpath_creator "

    ''' <summary>
    ''' Accepts an XPath object, the last subject handled by these actions, and produces its Creator
    ''' value.
    ''' </summary>
    Public Class action_xpath_creator
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("xpath", attributes, ExcelXPathType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver,
                                            ByVal scope As cyrevan.script.common.Scope,
                                            ByVal context As cyrevan.script.common.ElementContext,
                                            ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Same id test as the other actions, applied here to ExcelXPathType.Id.
            If (Not accessor.prev.result.TypeId = ExcelXPathType.Id) Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver,
                                          ByVal scope As cyrevan.script.common.Scope,
                                          ByVal context As cyrevan.script.common.ElementContext,
                                          ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj_1 As Object = accessor.prev.result.Obj
            Dim obj As Object = obj_1.Creator
            accessor.result = ExcelXlCreatorType.Result(obj)
            ' Setting resolved completes the step. The returned value below is the one just stored
            ' in accessor.result.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class 'action_xpath_creator

#End Region

End Class 'CreatorResolver
