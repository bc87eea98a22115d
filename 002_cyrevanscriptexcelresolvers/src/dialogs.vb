' Registers sixteen script resolvers, one for each built-in Excel dialog name, and each one
' answers a lookup that has no arguments with a fixed integer. Every class is exported through MEF
' as an IElementResolver, so a composition container that imports that contract finds all of them
' without any explicit registration. Each resolver's InitializeMetadata puts one nested
' action_noparam into the inherited _actions list. That action's CanHandle accepts only an
' accessor with no parameters. Its Execute writes an IntegerType result into the accessor, marks
' it resolved and returns it. The resolvers share no state with each other; they differ only in
' Name, Id and the integer returned.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract rather than
''' its own type, so anything importing resolvers receives it as the interface. Removing the
''' attribute hides the resolver from composition even though the class still compiles.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogNewResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the single action this resolver contributes and appends it to the inherited _actions
    ''' collection. This override adds nothing else, so every call this resolver can serve goes
    ''' through the no-parameter rule in action_noparam.CanHandle.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        _actions.Add(at_noparam)
    End Sub

    ''' <summary>
    ''' The script-facing name, in the same mixed case as the class name without the Resolver
    ''' suffix. It is distinct from Id below, which is the lower-cased form placed under the
    ''' "excel.xlbuiltindialog." prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDialogNew"
        End Get
    End Property

    ''' <summary>
    ''' Declares integers as the output type, which matches the value Execute builds through
    ''' IntegerType.Result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Limits this resolver to subjects of the built-in dialog type. The nested action passes the
    ''' same id to its base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    ''' <summary>
    ''' Each resolver declares its own nested action_noparam. Because nested types are qualified by
    ''' their outer class, the identical simple names never clash, and editing this copy does not
    ''' change any other resolver's behaviour.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the action name "noparam", the caller's attributes, then the subject and
            ' result type ids. These two ids are the same ones the outer resolver reports in
            ' SubjectTypeIds and ResultTypeIds, so changing one side alone makes them disagree.
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the accessor only when it carries zero parameters. An accessor with one or more
        ''' arguments gets False, so this action declines any call that passes arguments. The
        ''' resolver, scope and context arguments are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The result is the constant 119, wrapped by IntegerType.Result. No input is read, so
            ' repeated calls yield the same integer whatever the scope or context.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(119)

            ' The result is written to the accessor before the resolved flag is set, so code that
            ' checks resolved after this method returns finds result already filled in.
            accessor.result = r
            accessor.resolved = True

            ' Returns the object just stored, which is the same reference as r. A caller may
            ' therefore read either the return value or accessor.result.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Shared, so other code can name this resolver's identifier without creating an instance.
    ''' TypeId below forwards to it, which keeps the instance and type-level identifiers identical.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbuiltindialog.xldialognew"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every resolver in this group reports the key "constant", because each one yields a fixed
    ''' value instead of computing one.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


End Class

''' <summary>
''' Exported like the first resolver. It differs only in its name, its Id and the integer 667 it
''' produces.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogNewWebQueryResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds exactly one no-parameter action, so a lookup of xlDialogNewWebQuery with arguments is
    ''' not accepted by anything this resolver registers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        _actions.Add(at_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The script name keeps the capital W and Q. The Id further down is the all-lower-case
            ' "xldialognewwebquery" under the shared prefix.
            Return "xlDialogNewWebQuery"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids given here mirror SubjectTypeIds and ResultTypeIds above,
            ' and keeping them equal keeps the action consistent with its resolver.
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only for an accessor without parameters. Any call that supplies a value is
        ''' refused here before Execute runs.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' For example, a no-argument call of xlDialogNewWebQuery goes through CanHandle as
            ' True, and then this line yields the integer 667.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(667)

            ' The accessor is the channel the result travels back on: the value is stored first
            ' and then flagged resolved.
            accessor.result = r
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Shared ReadOnly Property Id As String
        Get
            ' The lower-cased, prefixed identifier for this resolver, returned by TypeId for every
            ' instance.
            Return "excel.xlbuiltindialog.xldialognewwebquery"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


End Class

''' <summary>
''' MEF export for the resolver whose no-argument lookup yields 154.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogNoteResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' Default attributes are passed through unchanged. This resolver does not adjust them.
        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        _actions.Add(at_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The name scripts use. The Id "excel.xlbuiltindialog.xldialognote" is derived from it
            ' by lower-casing and adding the prefix.
            Return "xlDialogNote"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' A zero-parameter check is the entire decision: for example, a call with no arguments
        ''' gives True and a call with one argument gives False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Builds the fixed integer 154. Nothing from scope, context or the accessor's
            ' parameters affects it.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(154)

            accessor.result = r
            accessor.resolved = True

            ' Hands back accessor.result, which at this point holds the 154 result assigned two
            ' lines earlier.
            Return accessor.result
        End Function
    End Class

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbuiltindialog.xldialognote"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


End Class

''' <summary>
''' Exported resolver for xlDialogObjectProperties. Its only action produces 207.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogObjectPropertiesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        ' The sole entry this override places in _actions, so all of this resolver's work is
        ' routed through the action below.
        _actions.Add(at_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDialogObjectProperties"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject type shared by every resolver in this group. Only built-in dialog subjects
            ' reach this resolver.
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same constructor arguments as every other action_noparam here. Only the outer class
            ' and the integer in Execute distinguish this one.
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Yields 207 for every accepted call, because the value is a literal rather than
            ' something read from the accessor.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(207)

            accessor.result = r
            ' Setting resolved after result means the accessor is never flagged resolved while
            ' still holding a previous or empty result from this path.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbuiltindialog.xldialogobjectproperties"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


End Class

''' <summary>
''' Exported resolver whose no-argument action returns 214.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogObjectProtectionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        _actions.Add(at_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Mixed-case name. The Id below uses the lower-case form "xldialogobjectprotection".
            Return "xlDialogObjectProtection"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Rejects every accessor with parameters. Only the bare zero-argument form resolves.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The literal 214 becomes an IntegerType result, matching the integer type declared by
            ' ResultTypeIds.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(214)

            accessor.result = r
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Shared ReadOnly Property Id As String
        Get
            ' Namespaced identifier under "excel.xlbuiltindialog." that TypeId reports for this
            ' resolver.
            Return "excel.xlbuiltindialog.xldialogobjectprotection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


End Class

''' <summary>
''' Exported resolver with the smallest value in this group but one: its action yields 2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogOpenLinksResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        ' One action is registered, so the no-parameter rule is the only way this resolver
        ' produces a value.
        _actions.Add(at_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDialogOpenLinks"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only when the accessor reports zero parameters. Otherwise False, and Execute is
            ' not reached through this action.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Produces the integer 2 on every accepted call.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(2)

            accessor.result = r
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Shared ReadOnly Property Id As String
        Get
            ' Identifier returned by TypeId, formed from the prefix plus "xldialogopenlinks".
            Return "excel.xlbuiltindialog.xldialogopenlinks"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


End Class

''' <summary>
''' Exported resolver for xlDialogOpenMail, returning 188.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogOpenMailResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        _actions.Add(at_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name for this resolver. The Id is its lower-cased, prefixed counterpart.
            Return "xlDialogOpenMail"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' For example, an accessor with zero parameters returns True here, while one carrying
            ' a single argument returns False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The value 188 is fixed here. Changing the literal is the only way to change what
            ' this resolver returns.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(188)

            accessor.result = r
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Shared ReadOnly Property Id As String
        Get
            ' Lower-case identifier shared between the static Id and the instance TypeId.
            Return "excel.xlbuiltindialog.xldialogopenmail"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


End Class

''' <summary>
''' Exported resolver for xlDialogOpen; its no-argument action yields 1, the smallest value in this
''' group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogOpenResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        _actions.Add(at_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' "xlDialogOpen" is a prefix of the names "xlDialogOpenLinks", "xlDialogOpenMail" and
            ' "xlDialogOpenText", but each is a separate resolver with its own Name and Id.
            Return "xlDialogOpen"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only zero-parameter accessors pass. Calls that include arguments are declined by
            ' this action.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Produces the integer 1 and nothing else, whatever the caller's scope or context.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(1)

            accessor.result = r
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id "excel.xlbuiltindialog.xldialogopen" differs from the other Open resolvers'
            ' Ids by suffix only.
            Return "excel.xlbuiltindialog.xldialogopen"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


End Class

''' <summary>
''' Exported resolver for xlDialogOpenText, yielding 441.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogOpenTextResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        ' Registers this resolver's single action. Any further action would also have to be added
        ' here to become available.
        _actions.Add(at_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDialogOpenText"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The parameter count is the only test. A zero-argument accessor returns True, and
            ' anything else returns False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Returns 441 as an IntegerType result for every accepted call.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(441)

            ' The accessor carries the outcome: the result is stored here and resolved is set on
            ' the next line.
            accessor.result = r
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbuiltindialog.xldialogopentext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


End Class

''' <summary>
''' Exported resolver for xlDialogOptionsCalculation, whose action produces 318.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogOptionsCalculationResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        _actions.Add(at_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name. The Id uses its lower-case form "xldialogoptionscalculation".
            Return "xlDialogOptionsCalculation"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a parameterless accessor, so xlDialogOptionsCalculation with arguments
            ' is not resolved by this action.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The literal 318, wrapped as an integer result and independent of every input.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(318)

            accessor.result = r
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Shared ReadOnly Property Id As String
        Get
            ' Identifier that TypeId returns for all instances of this resolver.
            Return "excel.xlbuiltindialog.xldialogoptionscalculation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


End Class

''' <summary>
''' Exported resolver for xlDialogOptionsChart, yielding 325.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogOptionsChartResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        ' Only this one no-parameter action is contributed to the inherited list.
        _actions.Add(at_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDialogOptionsChart"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The zero-parameter gate. A call with one or more arguments gets False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Always 325 for an accepted call. The resolver and accessor inputs are not read to
            ' build it.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(325)

            accessor.result = r
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefixed, lower-case identifier, kept identical to TypeId by the forwarding getter
            ' below.
            Return "excel.xlbuiltindialog.xldialogoptionschart"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


End Class

''' <summary>
''' Exported resolver for xlDialogOptionsEdit; its action yields 319, which is one above the
''' Calculation resolver's 318.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogOptionsEditResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        _actions.Add(at_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Name used by scripts. The Id below is "excel.xlbuiltindialog.xldialogoptionsedit".
            Return "xlDialogOptionsEdit"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only with no parameters. With parameters the action declines, and Execute is
            ' not called through it.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Produces 319, a fixed literal just like every sibling resolver's value.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(319)

            accessor.result = r
            ' Flagging resolved after storing the 319 result leaves the accessor consistent when
            ' the caller inspects it.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbuiltindialog.xldialogoptionsedit"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


End Class

''' <summary>
''' Exported resolver for xlDialogOptionsGeneral, producing 356.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogOptionsGeneralResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        _actions.Add(at_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name. Its lower-cased form appears in the Id.
            Return "xlDialogOptionsGeneral"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only zero-parameter accessors. For example, one argument yields False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Fixed result 356, wrapped by IntegerType.Result.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(356)

            accessor.result = r
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Shared ReadOnly Property Id As String
        Get
            ' Identifier for this resolver, forwarded unchanged by TypeId.
            Return "excel.xlbuiltindialog.xldialogoptionsgeneral"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


End Class

''' <summary>
''' Exported resolver for xlDialogOptionsListsAdd, whose action produces 458.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogOptionsListsAddResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        _actions.Add(at_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name. The Id uses "xldialogoptionslistsadd", all in lower case.
            Return "xlDialogOptionsListsAdd"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the parameterless form is handled. Calls with arguments get False from this
            ' action.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The integer 458, identical on every accepted call.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(458)

            accessor.result = r
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Shared ReadOnly Property Id As String
        Get
            ' Namespaced identifier that both Id and TypeId expose.
            Return "excel.xlbuiltindialog.xldialogoptionslistsadd"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


End Class

''' <summary>
''' Exported resolver for xlDialogOptionsME, yielding 647.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogOptionsMEResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        _actions.Add(at_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Name kept with the upper-case "ME" suffix. The Id lower-cases it to
            ' "xldialogoptionsme".
            Return "xlDialogOptionsME"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Zero parameters give True. Any argument count above zero gives False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Produces 647 regardless of scope, context or resolver.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(647)

            accessor.result = r
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Shared ReadOnly Property Id As String
        Get
            ' Lower-case identifier returned for every instance through TypeId.
            Return "excel.xlbuiltindialog.xldialogoptionsme"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


End Class

''' <summary>
''' Exported resolver for xlDialogOptionsTransition, the last in this group, producing 355.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogOptionsTransitionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim at_noparam As New action_noparam(ResolverActionAttributes.default)

        ' The single action added for this resolver, the same as for every other resolver in this
        ' group.
        _actions.Add(at_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Script name. The Id below lower-cases it and adds the shared
            ' "excel.xlbuiltindialog." prefix.
            Return "xlDialogOptionsTransition"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts an accessor only when it has no parameters. With arguments, this action
            ' returns False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Yields 355, one below the General resolver's 356, as a fixed IntegerType result.
            Dim r As cyrevan.script.common.Result = IntegerType.Result(355)

            accessor.result = r
            accessor.resolved = True

            ' Returns the same result object now stored on the accessor, so the return value and
            ' accessor.result agree.
            Return accessor.result
        End Function
    End Class

    Public Shared ReadOnly Property Id As String
        Get
            ' Identifier for this resolver. TypeId forwards to it.
            Return "excel.xlbuiltindialog.xldialogoptionstransition"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' "constant" again, since this resolver also returns a fixed value.
            Return "constant"
        End Get
    End Property


End Class
