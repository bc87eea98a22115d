' Exposes Office object properties to the script engine as resolvers that MEF discovers through
' their IElementResolver export. Each resolver holds one or more nested actions and registers them
' in InitializeMetadata. An action claims an access step only when the previous step produced the
' right subject type. It then either writes the wrapped Office object's property or reads it back
' as a typed result. Subject and result type ids appear twice, once in each action's constructor
' and once in the resolver's SubjectTypeIds and ResultTypeIds, so the two must be kept in step.
' Writes hand back the previous result rather than the new value.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' Resolves the Subscript member of a Font2 subject; the read value is wrapped as an MsoTriState
''' result and written values are assigned as given.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class SubscriptResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The only action this resolver registers, so a Subscript step succeeds only when CanHandle
    ''' accepts the previous step's type.
    ''' </summary>
    Public Class action_font2_subscript : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The arguments are a lowercase subject key, the caller's attributes, then the subject
            ' and result type ids; the ids must match SubjectTypeIds and ResultTypeIds below or
            ' metadata and behaviour disagree.
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeMsoTriStateType.Id)
        End Sub
        ''' <summary>
        ''' Decides by the type of the preceding step's result alone; scope, context and the
        ''' resolver argument are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A plain string comparison of type ids, so a Font2 result is the only input accepted;
            ' any other subject, even one with a Subscript property, returns False.
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Uses one accessor for both directions: isSettingValue picks assignment or retrieval, and
        ''' both paths set accessor.result and resolved before returning that same result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is used rather than StrVal because the tri-state target is not a string,
                ' so the value goes through ScriptUtils.UndoubleQuotes and then to the property
                ' untyped.
                Dim arg = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj1 = accessor.prev.result.Obj : obj1.Subscript = arg
                ' An assignment yields the owning Font2 result, not the assigned value, so a
                ' chained step after a write still sees the font object.
                accessor.result = accessor.prev.result
                ' Marks the step as handled so the engine knows this action produced
                ' accessor.result.
                accessor.resolved = True
            Else
                Dim obj1 = accessor.prev.result.Obj
                Dim obj2 = obj1.Subscript
                ' OfficeMsoTriStateType.Result wraps the raw property value so later steps see it
                ' under the tri-state type id and can be matched by other actions' CanHandle
                ' checks.
                accessor.result = OfficeMsoTriStateType.Result(obj2)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Fills the inherited _actions list with this resolver's single action; the list is read by
    ''' base-class code, so an action left out here can never run.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim oAction As New action_font2_subscript(ResolverActionAttributes.None)
        _actions.Add(oAction)
    End Sub

    ''' <summary>
    ''' Matches the Office property name the action reads and writes.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Subscript"
        End Get
    End Property

    ''' <summary>
    ''' A single id because only the Font2 action is registered; TabStopsResolver shows the
    ''' comma-joined form for more subjects.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can refer to the resolver's id without an instance; TypeId returns the
    ''' same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.subscript"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id so instance and static lookups always agree.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The lowercase form of Name, used as the image key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "subscript"
        End Get
    End Property

End Class

''' <summary>
''' Same pattern as SubscriptResolver, applied to the Subset property of a signature set, with the
''' read value typed as an MsoSignatureSubset result.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class SubsetResolver
    Inherits AbstractOfficeResolver

    Public Class action_signatureset_subset : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("signatureset", attributes, OfficeSignatureSetType.Id, OfficeMsoSignatureSubsetType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureSetType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' As with Subscript, AnyVal is passed through because the enum-typed Subset
                ' property does not take StrVal.
                Dim arg = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj1 = accessor.prev.result.Obj : obj1.Subset = arg
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj1 = accessor.prev.result.Obj
                Dim obj2 = obj1.Subset
                ' For example, reading Subset from a SignatureSet result yields a new result
                ' tagged OfficeMsoSignatureSubsetType.Id, and it is that id a following step's
                ' CanHandle will compare against.
                accessor.result = OfficeMsoSignatureSubsetType.Result(obj2)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim oAction As New action_signatureset_subset(ResolverActionAttributes.None)
        _actions.Add(oAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Subset"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureSetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoSignatureSubsetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.subset"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "subset"
        End Get
    End Property

End Class

''' <summary>
''' Reads and writes SuggestedSignerEmail on a SignatureSetup subject as plain text, so its result
''' type is StringType.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class SuggestedSignerEmailResolver
    Inherits AbstractOfficeResolver

    Public Class action_signaturesetup_suggestedsigneremail : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("signaturesetup", attributes, OfficeSignatureSetupType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureSetupType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' String properties use StrVal, not AnyVal, so the value reaches UndoubleQuotes as
                ' text before assignment.
                Dim arg = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj1 = accessor.prev.result.Obj : obj1.SuggestedSignerEmail = arg
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj1 = accessor.prev.result.Obj
                Dim obj2 = obj1.SuggestedSignerEmail
                ' StringType.Result tags the email text with StringType.Id for any following step.
                accessor.result = StringType.Result(obj2)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim oAction As New action_signaturesetup_suggestedsigneremail(ResolverActionAttributes.None)
        _actions.Add(oAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SuggestedSignerEmail"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.suggestedsigneremail"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "suggestedsigneremail"
        End Get
    End Property

End Class

''' <summary>
''' Identical in shape to SuggestedSignerEmailResolver, bound to the SuggestedSignerLine2 property
''' of the same SignatureSetup subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class SuggestedSignerLine2Resolver
    Inherits AbstractOfficeResolver

    Public Class action_signaturesetup_suggestedsignerline2 : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("signaturesetup", attributes, OfficeSignatureSetupType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureSetupType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Handles the value the same way as the email action: StrVal, then UndoubleQuotes,
                ' then assignment.
                Dim arg = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj1 = accessor.prev.result.Obj : obj1.SuggestedSignerLine2 = arg
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj1 = accessor.prev.result.Obj
                Dim obj2 = obj1.SuggestedSignerLine2
                accessor.result = StringType.Result(obj2)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim oAction As New action_signaturesetup_suggestedsignerline2(ResolverActionAttributes.None)
        _actions.Add(oAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SuggestedSignerLine2"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.suggestedsignerline2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "suggestedsignerline2"
        End Get
    End Property

End Class

''' <summary>
''' Third SignatureSetup string property; the three signer resolvers differ only in property name,
''' Id and ImageKeys.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class SuggestedSignerResolver
    Inherits AbstractOfficeResolver

    Public Class action_signaturesetup_suggestedsigner : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("signaturesetup", attributes, OfficeSignatureSetupType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeSignatureSetupType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim arg = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                ' After this write, accessor.result is still the SignatureSetup result, so another
                ' signer property can be resolved from it next.
                Dim obj1 = accessor.prev.result.Obj : obj1.SuggestedSigner = arg
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj1 = accessor.prev.result.Obj
                Dim obj2 = obj1.SuggestedSigner
                accessor.result = StringType.Result(obj2)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim oAction As New action_signaturesetup_suggestedsigner(ResolverActionAttributes.None)
        _actions.Add(oAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SuggestedSigner"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSignatureSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.suggestedsigner"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "suggestedsigner"
        End Get
    End Property

End Class

''' <summary>
''' Mirror of SubscriptResolver for the Superscript property of Font2, with the same tri-state
''' result type and AnyVal handling.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class SuperscriptResolver
    Inherits AbstractOfficeResolver

    Public Class action_font2_superscript : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeMsoTriStateType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Takes AnyVal as the Subscript action does, because both targets are tri-state
                ' values rather than strings.
                Dim arg = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj1 = accessor.prev.result.Obj : obj1.Superscript = arg
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj1 = accessor.prev.result.Obj
                Dim obj2 = obj1.Superscript
                accessor.result = OfficeMsoTriStateType.Result(obj2)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim oAction As New action_font2_superscript(ResolverActionAttributes.None)
        _actions.Add(oAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Superscript"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.superscript"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "superscript"
        End Get
    End Property

End Class

''' <summary>
''' Resolves the Table property of an Office data source object as a string.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TableResolver
    Inherits AbstractOfficeResolver

    Public Class action_officedatasourceobject_table : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject key "officedatasourceobject" and OfficeOfficeDataSourceObjectType.Id
            ' must stay aligned with SubjectTypeIds below.
            MyBase.New("officedatasourceobject", attributes, OfficeOfficeDataSourceObjectType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeOfficeDataSourceObjectType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim arg = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                ' Writes the table text, then returns the data source object, so a later step can
                ' continue on that object.
                Dim obj1 = accessor.prev.result.Obj : obj1.Table = arg
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj1 = accessor.prev.result.Obj
                Dim obj2 = obj1.Table
                accessor.result = StringType.Result(obj2)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim oAction As New action_officedatasourceobject_table(ResolverActionAttributes.None)
        _actions.Add(oAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Table"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeOfficeDataSourceObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.table"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "table"
        End Get
    End Property

End Class

''' <summary>
''' Derives from AbstractOfficeCollectionResolver rather than AbstractOfficeResolver, since the
''' result is a TabStops2 collection, and it is the only resolver here with two actions, one per
''' subject type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TabStopsResolver
    Inherits AbstractOfficeCollectionResolver

    ''' <summary>
    ''' Serves TabStops when the previous step yielded a ParagraphFormat2 object.
    ''' </summary>
    Public Class action_paragraphformat2_tabstops : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, OfficeTabStops2Type.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Has no isSettingValue branch, so it always reads TabStops and wraps it, whatever
        ''' direction the accessor carries.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj1 = accessor.prev.result.Obj
            Dim obj2 = obj1.TabStops
            accessor.result = OfficeTabStops2Type.Result(obj2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Serves the same TabStops member when the subject is a Ruler2 object; both actions produce
    ''' OfficeTabStops2Type results.
    ''' </summary>
    Public Class action_ruler2_tabstops : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("ruler2", attributes, OfficeRuler2Type.Id, OfficeTabStops2Type.Id)
        End Sub
        ''' <summary>
        ''' For a step whose previous result has OfficeRuler2Type.Id, the paragraph-format action's
        ''' CanHandle returns False and this one returns True; for a ParagraphFormat2 result the
        ''' outcome is reversed.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeRuler2Type.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Like the paragraph-format action, it only reads; a write request through this action
        ''' still returns the wrapped collection.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj1 = accessor.prev.result.Obj
            Dim obj2 = obj1.TabStops
            accessor.result = OfficeTabStops2Type.Result(obj2)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers both actions in order; each accepts exactly one subject type, so for a given
    ''' previous result at most one CanHandle returns True.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim oAction As New action_paragraphformat2_tabstops(ResolverActionAttributes.None)
        _actions.Add(oAction)
        Dim oAction2 As New action_ruler2_tabstops(ResolverActionAttributes.None)
        _actions.Add(oAction2)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TabStops"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins the two subject ids with a comma, one per registered action, so adding a third
            ' action also means appending its id here.
            Return OfficeParagraphFormat2Type.Id + "," + OfficeRuler2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' One result id covers both actions because each wraps its value with
            ' OfficeTabStops2Type.Result.
            Return OfficeTabStops2Type.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Follows the "office." prefix used by every resolver in this file, followed by the
            ' lowercase name.
            Return "office.tabstops"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "tabstops"
        End Get
    End Property

End Class
