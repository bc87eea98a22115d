' Maps one step of a scripted object path from a worksheet-level or XML-related Excel object up to
' the Excel application that owns it. Each nested action pairs one subject type id with
' ExcelApplicationType.Id. CanHandle accepts a step only when the previous step's result carries
' that subject type id. Execute then reads the wrapped object, makes a late-bound Application()
' call on it, wraps the returned object as an application result and marks the accessor resolved.
' Execute does no type check of its own, so CanHandle must be consulted first, and accessor.prev
' must be set.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.common

Partial Public Class ApplicationResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_worksheet_application
        Inherits ElementResolverAction

        ''' <summary>
        ''' Decides applicability purely from the type id stored on the previous step's result. The
        ''' resolver, scope and context arguments are not read, so a worksheet result is accepted
        ''' wherever the script is evaluated.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' If accessor.prev or its result is Nothing, this line throws a NullReferenceException
            ' rather than returning False.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Moves one level up the object model: the previous result's underlying object is asked
        ''' for its Application, and the answer becomes this step's result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' pobj is typed Object, so the next call binds late at run time. A receiver without an
            ' Application member raises a MissingMemberException when the step runs, not a compile
            ' error.
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.Application()
            ' Wrapping through ExcelApplicationType.Result tags the raw object with the
            ' application type. A later step that tests prev.result.TypeId then sees the
            ' application type instead of the source type.
            accessor.result = ExcelApplicationType.Result(obj)
            ' Setting resolved records that this step produced a value. The same wrapped object is
            ' both stored on the accessor and returned.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles a step whose previous result is a worksheet function object and resolves it to the
    ''' owning application.
    ''' </summary>
    Public Class action_worksheetfunction_application
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The arguments are the action name, the attributes supplied by whoever creates the
            ' action, the subject type id and the result type id. The third argument must stay
            ' equal to the id tested in CanHandle, and the fourth to the wrapper used in Execute,
            ' so that the declared metadata matches what the action does at run time.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ExcelApplicationType.Id)
        End Sub

        ''' <summary>
        ''' Returns False for any other type id, including the application type itself, so an
        ''' application result is never re-resolved by this action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            ' This is the same late-bound Application() lookup as in the worksheet action; only
            ' the accepted input type differs.
            Dim obj As Object = pobj.Application()
            accessor.result = ExcelApplicationType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Resolves a Worksheets collection to its application. The collection object itself, not an
    ''' individual sheet, receives the Application() call.
    ''' </summary>
    Public Class action_worksheets_application
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheets", attributes, ExcelWorksheetsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.Application()
            accessor.result = ExcelApplicationType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Covers a worksheet view object. Every action in this file follows the same flow, so a change
    ''' to how results are wrapped or marked resolved must be repeated in each class.
    ''' </summary>
    Public Class action_worksheetview_application
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetview", attributes, ExcelWorksheetViewType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetViewType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' A Nothing returned by Application() is passed straight to ExcelApplicationType.Result,
        ''' with no check at this point.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.Application()
            accessor.result = ExcelApplicationType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Resolves an XML data binding object to its application. The name given to the base
    ''' constructor is the lower-cased subject, not the target.
    ''' </summary>
    Public Class action_xmldatabinding_application
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xmldatabinding", attributes, ExcelXmlDataBindingType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlDataBindingType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.Application()
            accessor.result = ExcelApplicationType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles a single XML map. The map collection has its own class and type id, so a map and the
    ''' collection are never matched by the same action.
    ''' </summary>
    Public Class action_xmlmap_application
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xmlmap", attributes, ExcelXmlMapType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlMapType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Example: when the previous step yields an XML map, CanHandle returns True. Execute then
        ''' calls Application() on that map, and the accessor's result becomes the application
        ''' wrapped with the application type id.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.Application()
            accessor.result = ExcelApplicationType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Accepts the XML maps collection. As with the worksheets collection, the collection itself
    ''' answers Application().
    ''' </summary>
    Public Class action_xmlmaps_application
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xmlmaps", attributes, ExcelXmlMapsType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlMapsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.Application()
            accessor.result = ExcelApplicationType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles one XML namespace entry; the namespaces collection is matched separately by the next
    ''' class.
    ''' </summary>
    Public Class action_xmlnamespace_application
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xmlnamespace", attributes, ExcelXmlNamespaceType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlNamespaceType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.Application()
            accessor.result = ExcelApplicationType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Accepts the XML namespaces collection and returns the application that owns it.
    ''' </summary>
    Public Class action_xmlnamespaces_application
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xmlnamespaces", attributes, ExcelXmlNamespacesType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlNamespacesType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.Application()
            accessor.result = ExcelApplicationType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles one XML schema. CanHandle and the base constructor both use ExcelXmlSchemaType.Id,
    ''' and they must stay in step.
    ''' </summary>
    Public Class action_xmlschema_application
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xmlschema", attributes, ExcelXmlSchemaType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlSchemaType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.Application()
            accessor.result = ExcelApplicationType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Accepts the XML schemas collection. It is a separate action from the single-schema one
    ''' because its subject type id differs.
    ''' </summary>
    Public Class action_xmlschemas_application
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xmlschemas", attributes, ExcelXmlSchemasType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlSchemasType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.Application()
            accessor.result = ExcelApplicationType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles an XPath object, the last of the XML-related sources that this file maps to the
    ''' application.
    ''' </summary>
    Public Class action_xpath_application
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The name "xpath" and ExcelXPathType.Id identify the subject.
            ' ExcelApplicationType.Id, shared by every action here, declares the result type.
            MyBase.New("xpath", attributes, ExcelXPathType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXPathType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Example: if the previous result's TypeId is ExcelXPathType.Id, Application() is called
        ''' on the XPath object. The accessor's result becomes that application, wrapped, and the
        ''' accessor is marked resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim pobj As Object = accessor.prev.result.Obj
            Dim obj As Object = pobj.Application()
            accessor.result = ExcelApplicationType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
