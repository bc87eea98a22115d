' Fifteen resolvers are exported here, and each one binds a single named constant of the Office
' auto-shape-type subject to a fixed integer. Every class carries the Export attribute, so a
' composition container can discover it as an IElementResolver without explicit registration. Each
' resolver's InitializeMetadata adds one nested action_noparam instance to the inherited _actions
' list. That action accepts a reference only when the accessor carries no parameters. Its Execute
' then stores the class's integer as a Result on the accessor, flags it resolved and returns it.
' Name, Id and TypeId supply the lookup strings, while ResultTypeIds and SubjectTypeIds repeat the
' type ids passed to the action's base constructor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolver for the msoShapeFlowchartInternalStorage constant. The Export attribute is what makes
''' it visible to composition; without it the class still compiles but is never discovered as an
''' IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> Public Class msoShapeFlowchartInternalStorageResolver : Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Fills the inherited _actions list for the AbstractOfficeResolver base. Exactly one action is
    ''' registered, so every resolution through this class goes through action_noparam.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' The action is built with the readonly attribute. Its Execute writes nothing except the
        ' accessor's own result and resolved fields.
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.readonly)
        _actions.Add(_action_noparam)
    End Sub

    ''' <summary>
    ''' Script-facing name in mixed case, separate from the lowercase dotted Id below. When renaming
    ''' the constant, keep both strings in step.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartInternalStorage"
        End Get
    End Property

    ''' <summary>
    ''' Declares the integer type as this resolver's result. It must agree with the last argument
    ''' given to the action's base constructor, IntegerType.Id, or the resolver metadata and the
    ''' action would disagree about what comes back.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the auto-shape-type type, so this constant is reached through that subject.
    ''' This mirrors the third base-constructor argument of the action.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance. Its value is the lowercase Name prefixed
    ''' with "office.msoautoshapetype.".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeflowchartinternalstorage"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the class and any instance of it report one identical string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' "constant" is the image key used by every resolver in this file, whatever integer it
    ''' produces.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver here declares its own nested class with this same name, so each reference is
    ''' resolved within its outer class.
    ''' </summary>
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Base arguments in order: action name "noparam", the attributes, the subject type id,
            ' then the result type id.
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only a parameterless reference. With zero params it returns True; with one or
        ''' more it returns False, so a form such as msoShapeFlowchartInternalStorage(1) is not
        ''' claimed by this action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Performs no parameter check of its own, so the zero-parameter rule lives only in
        ''' CanHandle.
        ''' </summary>
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Wraps the fixed integer 66 in a Result. No scope, context or resolver state feeds
            ' into it, so every call yields 66.
            Dim resultValue As Result = IntegerType.Result(66)
            ' The result is stored before resolved is set to True, so the accessor is never
            ' flagged resolved while holding an older result.
            accessor.result = resultValue
            accessor.resolved = True
            ' Returns the same object just written to accessor.result, so reading the return value
            ' or the accessor gives the identical Result.
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoShapeFlowchartMagneticDisk. Only its names, its Id string and the integer 86 set
''' it apart from its neighbours in this file.
''' </summary>
<Export(GetType(IElementResolver))> Public Class msoShapeFlowchartMagneticDiskResolver : Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Registers the single parameterless action. Without this entry the resolver would offer no
    ''' action able to produce its value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim _action_noparam As New action_noparam(ResolverActionAttributes.readonly)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartMagneticDisk"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeflowchartmagneticdisk"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean

            ' Zero parameters is the only accepted shape; msoShapeFlowchartMagneticDisk with any
            ' argument list fails this test.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Trace: a parameterless reference passes CanHandle, then this line builds Result(86),
            ' which the next line places in accessor.result.
            Dim resultValue As Result = IntegerType.Result(86)
            accessor.result = resultValue
            ' Flagging resolved after the assignment keeps the accessor's result and resolved
            ' state consistent.
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoShapeFlowchartManualInput, which produces the integer 71 when referenced without
''' parameters.
''' </summary>
<Export(GetType(IElementResolver))> Public Class msoShapeFlowchartManualInputResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()

        Dim _action_noparam As New action_noparam(ResolverActionAttributes.readonly)
        _actions.Add(_action_noparam)
    End Sub

    ''' <summary>
    ''' Mixed-case name; the lowercase form appears after the dotted prefix in Id.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartManualInput"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeflowchartmanualinput"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean

            ' Has0Params decides the outcome alone; scope, context and resolver are ignored.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Fixed value 71. Unlike a computed resolver, nothing here can fail or vary between
            ' calls.
            Dim resultValue As Result = IntegerType.Result(71)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoShapeFlowchartManualOperation, bound to the integer 72.
''' </summary>
<Export(GetType(IElementResolver))> Public Class msoShapeFlowchartManualOperationResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()

        Dim _action_noparam As New action_noparam(ResolverActionAttributes.readonly)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartManualOperation"
        End Get
    End Property

    ''' <summary>
    ''' Integer result type, matching the IntegerType.Id passed to the nested action.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeflowchartmanualoperation"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean

            ' True only with no params, so an argument list leaves this resolver out.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Fixed value 72, stored on the accessor and returned as the same object.
            Dim resultValue As Result = IntegerType.Result(72)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoShapeFlowchartMerge, which yields the integer 82.
''' </summary>
<Export(GetType(IElementResolver))> Public Class msoShapeFlowchartMergeResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()

        Dim _action_noparam As New action_noparam(ResolverActionAttributes.readonly)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartMerge"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Subject type id; it must match the OfficeMsoAutoShapeTypeType.Id handed to the action
    ''' constructor below.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeflowchartmerge"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Fixed value 82, whatever scope or context the call arrives with.
            Dim resultValue As Result = IntegerType.Result(82)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoShapeFlowchartMultidocument, which yields the integer 68.
''' </summary>
<Export(GetType(IElementResolver))> Public Class msoShapeFlowchartMultidocumentResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()

        Dim _action_noparam As New action_noparam(ResolverActionAttributes.readonly)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartMultidocument"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared lookup id; TypeId below returns this exact string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeflowchartmultidocument"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean

            ' Zero-parameter check only; any parameters make the action decline.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Fixed value 68, wrapped by IntegerType.Result before being placed on the accessor.
            Dim resultValue As Result = IntegerType.Result(68)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoShapeFlowchartOfflineStorage, which yields the integer 139, the largest value in
''' this file.
''' </summary>
<Export(GetType(IElementResolver))> Public Class msoShapeFlowchartOfflineStorageResolver : Inherits AbstractOfficeResolver
    ''' <summary>
    ''' One action is added, so _actions holds a single entry for this resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim _action_noparam As New action_noparam(ResolverActionAttributes.readonly)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartOfflineStorage"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeflowchartofflinestorage"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Fixed value 139. The other resolvers here stay between 61 and 86, so this value is
            ' not part of a contiguous run with them.
            Dim resultValue As Result = IntegerType.Result(139)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoShapeFlowchartOffpageConnector, which yields the integer 74.
''' </summary>
<Export(GetType(IElementResolver))> Public Class msoShapeFlowchartOffpageConnectorResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()

        Dim _action_noparam As New action_noparam(ResolverActionAttributes.readonly)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartOffpageConnector"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeflowchartoffpageconnector"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Shares the "constant" image key with every resolver in this file.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Fixed value 74, returned through accessor.result after resolved is set.
            Dim resultValue As Result = IntegerType.Result(74)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoShapeFlowchartOr, which yields the integer 78.
''' </summary>
<Export(GetType(IElementResolver))> Public Class msoShapeFlowchartOrResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()

        Dim _action_noparam As New action_noparam(ResolverActionAttributes.readonly)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartOr"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id is the Name lowercased under the "office.msoautoshapetype." prefix; a mismatch
            ' between them would only show up where both are compared.
            Return "office.msoautoshapetype.msoshapeflowchartor"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Fixed value 78. A parameterless reference resolves to it, while a reference with
            ' arguments never reaches this line through CanHandle.
            Dim resultValue As Result = IntegerType.Result(78)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoShapeFlowchartPredefinedProcess, which yields the integer 65.
''' </summary>
<Export(GetType(IElementResolver))> Public Class msoShapeFlowchartPredefinedProcessResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()

        Dim _action_noparam As New action_noparam(ResolverActionAttributes.readonly)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartPredefinedProcess"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeflowchartpredefinedprocess"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean

            ' Zero params gives True; otherwise False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Fixed value 65, the same Result content on every call.
            Dim resultValue As Result = IntegerType.Result(65)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoShapeFlowchartPreparation, which yields the integer 70.
''' </summary>
<Export(GetType(IElementResolver))> Public Class msoShapeFlowchartPreparationResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()

        ' Readonly attribute, as on every action registered in this file.
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.readonly)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartPreparation"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeflowchartpreparation"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Fixed value 70, stored on the accessor and flagged resolved.
            Dim resultValue As Result = IntegerType.Result(70)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoShapeFlowchartProcess, which yields the integer 61, the smallest value in this
''' file.
''' </summary>
<Export(GetType(IElementResolver))> Public Class msoShapeFlowchartProcessResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()

        Dim _action_noparam As New action_noparam(ResolverActionAttributes.readonly)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartProcess"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeflowchartprocess"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same base-constructor argument order as the other actions: name, attributes, subject
            ' id, result id.
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Fixed value 61; the accessor ends with this Result and resolved set to True.
            Dim resultValue As Result = IntegerType.Result(61)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoShapeFlowchartPunchedTape, which yields the integer 76.
''' </summary>
<Export(GetType(IElementResolver))> Public Class msoShapeFlowchartPunchedTapeResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()

        Dim _action_noparam As New action_noparam(ResolverActionAttributes.readonly)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartPunchedTape"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeflowchartpunchedtape"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean

            ' Only a parameterless reference is accepted here.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Fixed value 76, independent of the resolver, scope and context arguments.
            Dim resultValue As Result = IntegerType.Result(76)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoShapeFlowchartSequentialAccessStorage, which yields the integer 85.
''' </summary>
<Export(GetType(IElementResolver))> Public Class msoShapeFlowchartSequentialAccessStorageResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()

        Dim _action_noparam As New action_noparam(ResolverActionAttributes.readonly)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartSequentialAccessStorage"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The longest Id in this file, following the same lowercase dotted pattern as the
            ' rest.
            Return "office.msoautoshapetype.msoshapeflowchartsequentialaccessstorage"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Fixed value 85, wrapped as an integer Result.
            Dim resultValue As Result = IntegerType.Result(85)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' Resolver for msoShapeFlowchartSort, which yields the integer 80.
''' </summary>
<Export(GetType(IElementResolver))> Public Class msoShapeFlowchartSortResolver : Inherits AbstractOfficeResolver
    Protected Overrides Sub InitializeMetadata()

        ' Registers this resolver's only action. Removing it leaves _actions without any action
        ' for this constant.
        Dim _action_noparam As New action_noparam(ResolverActionAttributes.readonly)
        _actions.Add(_action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoShapeFlowchartSort"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoautoshapetype.msoshapeflowchartsort"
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

    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean

            ' Returns True for zero params and False for any other count, so msoShapeFlowchartSort
            ' must be used without arguments.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object

            ' Trace: a bare msoShapeFlowchartSort reference passes CanHandle, then this line
            ' builds Result(80), which is stored, flagged resolved and returned.
            Dim resultValue As Result = IntegerType.Result(80)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class
