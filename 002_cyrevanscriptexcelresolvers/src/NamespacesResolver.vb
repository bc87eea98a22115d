' Registers two resolvers with MEF, each exported as IElementResolver, that move a script chain
' from one object to one of its members. NamespaceResolver turns a result typed ExcelXmlSchemaType
' into its Namespace, wrapped as ExcelXmlNamespaceType. NamesResolver turns an application,
' workbook or worksheet result into its Names, wrapped as ExcelNamesType. Each resolver fills
' _actions in InitializeMetadata. For each action, CanHandle checks the type id of the previous
' step's result, and Execute reads that result, wraps the member value, stores it on the accessor
' and marks it resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class NamespaceResolver
    Inherits AbstractExcelResolver

    Sub New()
    End Sub

    ''' <summary>
    ''' The schema-to-namespace step is the only action registered, so it is the only route this
    ''' resolver offers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_xmlschema_namespace(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Namespace"
        End Get
    End Property

    ''' <summary>
    ''' The subject and result ids here repeat the ids passed to the nested action's base
    ''' constructor, so a change to one pair must be matched in the other.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXmlSchemaType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXmlNamespaceType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id is Shared so it can be read without an instance, and TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.namespace"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "namespace"
        End Get
    End Property


    ''' <summary>
    ''' This nested action does the actual step; its "xmlschema" key, subject id and result id go to
    ''' ElementResolverAction's constructor.
    ''' </summary>
    Public Class action_xmlschema_namespace
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmlschema", attributes, ExcelXmlSchemaType.Id, ExcelXmlNamespaceType.Id)
        End Sub

        ''' <summary>
        ''' Matches only when the preceding result's TypeId string equals ExcelXmlSchemaType.Id; for
        ''' any other previous type the resolver gets False and this action is not used.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelXmlSchemaType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Takes the wrapped object from accessor.prev.result.Obj, reads its Namespace member,
        ''' wraps that value as ExcelXmlNamespaceType, and both stores it on the accessor and
        ''' returns it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim prevResult As Object = accessor.prev.result.Obj
            ' prevResult is typed Object, so Namespace is bound at run time by VB late binding; an
            ' object without that member raises an error here rather than at compile time.
            Dim subject As Object = prevResult.Namespace
            accessor.result = ExcelXmlNamespaceType.Result(subject)
            ' The resolved flag is set only after the result has been assigned, so an exception in
            ' the lines above leaves the accessor unresolved.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

<Export(GetType(IElementResolver))>
Public Class NamesResolver
    Inherits AbstractExcelCollectionResolver

    Sub New()
    End Sub

    ''' <summary>
    ''' One action is registered per id in SubjectTypeIds, and each CanHandle tests a different id,
    ''' so at most one of the three matches a given previous result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim application_names = New action_application_names(ResolverActionAttributes.None)
        _actions.Add(application_names)
        Dim workbook_names = New action_workbook_names(ResolverActionAttributes.None)
        _actions.Add(workbook_names)
        Dim worksheet_names = New action_worksheet_names(ResolverActionAttributes.None)
        _actions.Add(worksheet_names)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Names"
        End Get
    End Property

    ''' <summary>
    ''' Returns the three subject ids joined with commas and no spaces, in the order application,
    ''' workbook, worksheet; keep this list matched to the actions added in InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id & "," & _
                ExcelWorkbookType.Id & "," & _
                ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelNamesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.names"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "names"
        End Get
    End Property


    Public Class action_application_names
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelNamesType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous result whose TypeId equals ExcelApplicationType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' The same body is used by all three actions: Names is read by late binding, so any object
        ''' exposing a Names member works, and the value is wrapped as ExcelNamesType.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim prevResult As Object = accessor.prev.result.Obj
            Dim subject As Object = prevResult.Names
            accessor.result = ExcelNamesType.Result(subject)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    Public Class action_workbook_names
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelNamesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result whose TypeId equals ExcelWorkbookType.Id.
            If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim prevResult As Object = accessor.prev.result.Obj
            ' Late-bound read of Names on the workbook object, with the same result handling as
            ' the application action.
            Dim subject As Object = prevResult.Names
            accessor.result = ExcelNamesType.Result(subject)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    Public Class action_worksheet_names
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelNamesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result whose TypeId equals ExcelWorksheetType.Id.
            If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim prevResult As Object = accessor.prev.result.Obj
            ' Late-bound read of Names on the worksheet object; the accessor is flagged resolved
            ' only if this read succeeds.
            Dim subject As Object = prevResult.Names
            accessor.result = ExcelNamesType.Result(subject)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
