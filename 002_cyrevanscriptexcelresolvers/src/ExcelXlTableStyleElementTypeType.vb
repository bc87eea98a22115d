Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class as an IElementResolver, so composition
''' discovers it without explicit registration. It exposes one table style element kind as a
''' parameterless integer constant.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlColumnStripe1Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' InitializeMetadata fills _actions, the action list inherited from AbstractExcelResolver,
    ''' with what this resolver can do. This override adds one entry, the parameterless action, so a
    ''' call to xlColumnStripe1 has a single candidate action registered here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Typed as the interface, so _actions receives the nested class only through
        ' IElementResolverAction and sees nothing beyond that contract.
        Dim action As IElementResolverAction

        ' The value 128 is cast to ResolverActionAttributes. Every resolver in this file
        ' passes the same value, so all these constants register with identical action
        ' attributes.
        action = New action_noparam(CType(128, ResolverActionAttributes))
        ' The unqualified name action_noparam binds to the class nested in
        ' xlColumnStripe1Resolver, not to the same-named classes in the other resolvers. The
        ' registered action is therefore the one whose Execute writes 7; copying this method into
        ' another resolver would pick up that resolver's own nested class and its code.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Scripts use this exact name to reach the constant. A different spelling would be
            ' a different element.
            Return "xlColumnStripe1"
        End Get
    End Property

    ''' <summary>
    ''' A single id, IntegerType.Id, is returned even though the property name is plural. It matches
    ''' the result id the nested action passes to its base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The constant belongs to the table style element type. It is grouped under that
            ' subject, not under a general integer namespace.
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id is the subject type's namespace followed by the lower-cased Name. TypeId
            ' returns this value, so both must change together.
            Return "excel.xltablestyleelementtype.xlcolumnstripe1"
        End Get
    End Property

    ''' <summary>
    ''' TypeId is the instance-side view of the shared Id. Code holding only the type reads
    ''' xlColumnStripe1Resolver.Id, code holding a resolver reads TypeId, and both get the same
    ''' string because this getter just forwards to Id.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The "constant" image key is shared by every resolver in this file.
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver has its own nested action_noparam. The only difference between them is the
    ''' integer written in Execute.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here must stay equal to the outer class's
            ' SubjectTypeIds and ResultTypeIds. Otherwise the action and its resolver would
            ' advertise different types.
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' resolver, scope and context are received but not read. The decision rests on the
        ''' accessor's parameter count alone.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This action only claims a call with no arguments. A call with any arguments gets
            ' False here and is left for other actions, so this constant never takes
            ' parameters.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute does not repeat the Has0Params test, so the zero-argument rule is enforced in
        ''' CanHandle and nowhere else in this class.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The name xlColumnStripe1 always resolves to the integer 7. The code is fixed
            ' here and is not read from the subject or scope. Scripts that store or compare
            ' this number depend on it staying 7.
            accessor.result = IntegerType.Result(7)
            ' The result is assigned before resolved is set to True, so a caller that sees the
            ' flag also finds the value in place. The same object is both stored on the
            ' accessor and returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Parameterless constant for xlColumnStripe2. It is built exactly like xlColumnStripe1 and
''' differs only in name, id and code.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlColumnStripe2Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same registration as xlColumnStripe1Resolver: one action, attributes 128. The action is this
    ''' class's own nested action_noparam, whose Execute writes 8.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As IElementResolverAction

        action = New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The script-visible name. The Id below is its lower-cased form behind a fixed prefix:
            ' xlColumnStripe2 becomes excel.xltablestyleelementtype.xlcolumnstripe2.
            Return "xlColumnStripe2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' A literal, not computed from Name. Renaming the element means editing Name and this
            ' string together; TypeId then picks up the change through Id without further edits.
            Return "excel.xltablestyleelementtype.xlcolumnstripe2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Nested, so this is xlColumnStripe2Resolver.action_noparam, a separate type from
    ''' xlColumnStripe1Resolver.action_noparam even though the two declarations match except for the
    ''' integer in Execute.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Every action in this file passes the same name, noparam, to the base constructor.
            ' What separates them is the resolver class that creates and registers each one.
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any argument count above zero fails this test, so the action declines such a call
            ' instead of ignoring the extra arguments.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlColumnStripe2 yields 8, one above xlColumnStripe1's 7.
            accessor.result = IntegerType.Result(8)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Parameterless constant for xlColumnSubheading1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlColumnSubheading1Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the parameterless action for the first column subheading level. The three
    ''' subheading resolvers are built the same way and differ only in name, Id and the integer in
    ''' Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As IElementResolverAction

        action = New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Scripts reach this constant by this name. The trailing digit is part of the name, so
            ' xlColumnSubheading1, xlColumnSubheading2 and xlColumnSubheading3 are three separate
            ' elements with three separate resolver classes.
            Return "xlColumnSubheading1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can name this constant's id as xlColumnSubheading1Resolver.Id without
    ''' creating a resolver instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltablestyleelementtype.xlcolumnsubheading1"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' Only the attributes come from the caller. The action name and both type ids are fixed
        ''' here, so every instance advertises the table style element type as subject and the
        ''' integer type as result.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlColumnSubheading1 yields 20. The two later subheading levels follow as 21 and
            ' 22.
            accessor.result = IntegerType.Result(20)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Parameterless constant for xlColumnSubheading2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlColumnSubheading2Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action with attributes 128, registered exactly as for the first subheading level; only
    ''' the nested Execute differs.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As IElementResolverAction

        action = New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Name and the lower-cased Id suffix must agree: xlColumnSubheading2 pairs with
            ' xlcolumnsubheading2 in the Id below.
            Return "xlColumnSubheading2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltablestyleelementtype.xlcolumnsubheading2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero parameters is the only case accepted. InitializeMetadata in this class adds no
            ' action that takes arguments, so nothing registered here accepts a call that passes
            ' any.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlColumnSubheading2 yields 21.
            accessor.result = IntegerType.Result(21)
            ' The accessor now carries 21 and is flagged resolved; the return below hands back the
            ' same stored value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Parameterless constant for xlColumnSubheading3.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlColumnSubheading3Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registration for the third subheading level. The code it produces, 22, is written in the
    ''' nested Execute, not here, so changing the code means editing that class.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As IElementResolverAction

        action = New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlColumnSubheading3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' TypeId returns this string through Id. It ends in xlcolumnsubheading3, which is the
            ' Name lower-cased.
            Return "excel.xltablestyleelementtype.xlcolumnsubheading3"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' CanHandle assigns nothing on the accessor; result and resolved are written only in
            ' Execute.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlColumnSubheading3 yields 22.
            accessor.result = IntegerType.Result(22)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Parameterless constant for xlFirstColumn.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFirstColumnResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one parameterless action. The value 128 goes through CType because the constructor
    ''' takes a ResolverActionAttributes, not an Integer.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As IElementResolverAction

        action = New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFirstColumn"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Built from the fixed prefix and the lower-cased Name: xlFirstColumn becomes
            ' xlfirstcolumn at the end of this string.
            Return "excel.xltablestyleelementtype.xlfirstcolumn"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The parameter count is read from the accessor, that is from the call being resolved,
            ' not from anything stored in the resolver or the action.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The value is the same on every call. None of resolver, scope or context is read, so the
        ''' element produces 3 wherever it is reached from.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlFirstColumn yields 3.
            accessor.result = IntegerType.Result(3)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Parameterless constant for xlFirstHeaderCell.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFirstHeaderCellResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same single-action registration as its neighbours. The class carries its own Export
    ''' attribute, so composition discovers it independently of xlLastHeaderCellResolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As IElementResolverAction

        action = New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFirstHeaderCell"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' TypeId returns this property, so the two always agree. If the id changes, only this
            ' literal needs editing.
            Return "excel.xltablestyleelementtype.xlfirstheadercell"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True for a call with no parameters. Any other call gets False and the
            ' accessor is left as it was.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlFirstHeaderCell yields 9. xlLastHeaderCell yields 10.
            accessor.result = IntegerType.Result(9)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Parameterless constant for xlFirstTotalCell.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFirstTotalCellResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The action built here carries the table style element type as subject and the integer type
    ''' as result, matching this resolver's SubjectTypeIds and ResultTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As IElementResolverAction

        action = New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Name keeps its mixed case as written. The Id keeps only the lower-cased form,
            ' xlfirsttotalcell.
            Return "xlFirstTotalCell"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltablestyleelementtype.xlfirsttotalcell"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a call with no parameters is accepted; the resolver registers no other action
            ' in InitializeMetadata.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlFirstTotalCell yields 11. xlLastTotalCell yields 12.
            accessor.result = IntegerType.Result(11)
            ' Flags the call as handled with 11 already stored on the accessor.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Parameterless constant for xlGrandTotalColumn.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlGrandTotalColumnResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the noparam action with attributes 128, the same value each other resolver in this
    ''' file passes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As IElementResolverAction

        action = New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlGrandTotalColumn"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id for xlGrandTotalColumn. The suffix is the Name lower-cased, giving
            ' xlgrandtotalcolumn after the shared prefix.
            Return "excel.xltablestyleelementtype.xlgrandtotalcolumn"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero parameters is the only accepted shape. The value for such a call comes from
            ' Execute below, which yields 4.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlGrandTotalColumn yields 4.
            accessor.result = IntegerType.Result(4)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Parameterless constant for xlGrandTotalRow.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlGrandTotalRowResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One parameterless action, created with attributes 128. Removing the Export attribute on the
    ''' class would keep this method intact but stop MEF from discovering the resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As IElementResolverAction

        action = New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' A script element name distinct from xlGrandTotalColumn although both start the same;
            ' the two resolve to different codes, 2 and 4.
            Return "xlGrandTotalRow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltablestyleelementtype.xlgrandtotalrow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Both this argument and SubjectTypeIds above read
            ' ExcelXlTableStyleElementTypeType.Id, so a change to that property moves the action
            ' and the resolver together.
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlGrandTotalRow yields 2.
            accessor.result = IntegerType.Result(2)
            ' Flags the accessor resolved; 2 is already stored on it by the line above.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Parameterless constant for xlHeaderRow.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHeaderRowResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the action for the header row element. Its code, 1, is written in the nested
    ''' Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As IElementResolverAction

        action = New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHeaderRow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Name xlHeaderRow lower-cased, xlheaderrow, behind the shared prefix. TypeId
            ' returns this same string.
            Return "excel.xltablestyleelementtype.xlheaderrow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Declines any call that passes parameters; only a bare reference to xlHeaderRow is
            ' taken by this action.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlHeaderRow yields 1, the lowest code in this file.
            accessor.result = IntegerType.Result(1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Parameterless constant for xlLastColumn.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLastColumnResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Single registration with attributes 128. The nested class referenced here is
    ''' xlLastColumnResolver.action_noparam.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As IElementResolverAction

        action = New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' xlLastColumn is a separate element from xlFirstColumn; each has its own resolver
            ' class, Id and code.
            Return "xlLastColumn"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltablestyleelementtype.xllastcolumn"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' Public nested type; InitializeMetadata above creates it with attributes 128 and adds it
        ''' to _actions.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlLastColumn yields 4.
            accessor.result = IntegerType.Result(4)
            ' The accessor now holds 4 and is marked resolved; the return below passes back that
            ' stored value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Parameterless constant for xlLastHeaderCell.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLastHeaderCellResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one parameterless action. As with every resolver here, the element has no action
    ''' that takes arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As IElementResolverAction

        action = New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlLastHeaderCell"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id suffix xllastheadercell is the Name xlLastHeaderCell lower-cased. Name and
            ' this literal are edited separately.
            Return "excel.xltablestyleelementtype.xllastheadercell"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a call with zero parameters; with any arguments it returns False below.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlLastHeaderCell yields 10.
            accessor.result = IntegerType.Result(10)
            ' Marks the accessor resolved with 10 in place.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Parameterless constant for xlLastTotalCell.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLastTotalCellResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action with attributes 128; the code this element produces, 12, lives in the nested
    ''' Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As IElementResolverAction

        action = New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlLastTotalCell"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lower-cased Name after the shared prefix: xlLastTotalCell becomes xllasttotalcell.
            Return "excel.xltablestyleelementtype.xllasttotalcell"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The parameter test is the whole decision; resolver, scope and context are ignored.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlLastTotalCell yields 12.
            accessor.result = IntegerType.Result(12)
            ' Flags the call handled; 12 is already on accessor.result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Parameterless constant for xlPageFieldLabels.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPageFieldLabelsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the parameterless action for the page field labels element, built the same way as
    ''' the page field values resolver that follows.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As IElementResolverAction

        action = New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlPageFieldLabels"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id ends in xlpagefieldlabels, the Name lower-cased. TypeId reports this string
            ' through Id.
            Return "excel.xltablestyleelementtype.xlpagefieldlabels"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A call with any arguments fails here; only the zero-parameter form is served by this
            ' resolver's action.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlPageFieldLabels yields 26. xlPageFieldValues follows as 27.
            accessor.result = IntegerType.Result(26)
            ' Marks the accessor resolved with 26 stored.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Parameterless constant for xlPageFieldValues.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPageFieldValuesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One noparam action with attributes 128, like every other resolver in this file.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As IElementResolverAction

        action = New action_noparam(CType(128, ResolverActionAttributes))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Scripts use this exact name; its lower-cased form, xlpagefieldvalues, ends the Id
            ' below.
            Return "xlPageFieldValues"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTableStyleElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' A literal kept in step with Name by hand; TypeId returns it unchanged.
            Return "excel.xltablestyleelementtype.xlpagefieldvalues"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTableStyleElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts the call only when it has no parameters; otherwise returns False and writes
            ' nothing.
            If (accessor.Has0Params()) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlPageFieldValues yields 27, the highest code in this file.
            accessor.result = IntegerType.Result(27)
            accessor.resolved = True
            ' Returns the value just stored, the wrapped 27, which is also left on accessor.result
            ' for the caller.
            Return accessor.result
        End Function
    End Class
End Class
