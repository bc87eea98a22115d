' Exposes named encoding members as resolvers that a MEF composition container finds through their
' IElementResolver export. The MsoEncoding resolver takes an Office subject and yields a Result
' that carries only the TypeId OfficeMsoEncodingType.Id. Every other resolver here takes that
' encoding type as its subject and yields a fixed integer Result. Each resolver registers a single
' nested action in InitializeMetadata. That action's CanHandle accepts only accessors with no
' parameters, and its Execute then writes the Result onto the accessor and marks it resolved. Each
' constant's Id is the MsoEncoding Id "office.msoencoding", a dot, and the lowercased Name.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' container composing that contract can discover it without any direct reference; without the
''' attribute the name msoEncodingOEMCanadianFrench is not offered through that contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEncodingOEMCanadianFrenchResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Nested action that does the resolving for its enclosing resolver. Because it is nested, each
    ''' resolver in this file can declare its own action_noparam without a name clash, and each one
    ''' is tied to its resolver only by the Add in InitializeMetadata.
    ''' </summary>
    Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' Passes the action name "noparam", the caller's attributes, then the subject and result
        ''' type ids; the last two match this class's SubjectTypeIds and ResultTypeIds, and changing
        ''' one side without the other would leave the action and its resolver describing different
        ''' types.
        ''' </summary>
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the parameter count decides; resolver, scope and context are not read, so a bare
        ''' access is accepted and an access carrying one or more arguments is declined.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            ' Reaching here means the accessor carried at least one parameter; the action declines
            ' and leaves the accessor untouched, with result and resolved not set.
            Return False
        End Function

        ''' <summary>
        ''' Produces its value without reading the subject, scope or any argument, so every call
        ''' gives the same integer no matter which encoding value it was reached from.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' IntegerType.Result wraps the literal 863 as a Result of the integer type, matching
            ' ResultTypeIds; this literal is the only thing that sets this resolver's output apart
            ' from its siblings'.
            Dim res As Result = IntegerType.Result(863)

            ' The value is stored before the resolved flag is raised, so anything that sees
            ' resolved set also finds the result already in place.
            accessor.result = res
            accessor.resolved = True
            ' Returns the very object just stored, so a caller gets the same Result whether it
            ' uses the return value or reads accessor.result.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers the resolver's only action. The Constant attribute marks it as yielding a fixed
    ''' value, unlike MsoEncodingResolver, which passes None. Without this Add, _actions would hold
    ''' nothing for this resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub

    ''' <summary>
    ''' Lowercasing "msoEncodingOEMCanadianFrench" gives "msoencodingoemcanadianfrench", which is
    ''' the last segment of Id; keep the two in step when renaming.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingOEMCanadianFrench"
        End Get
    End Property

    ''' <summary>
    ''' Declares IntegerType.Id as the produced type, the same id passed as the action's result type
    ''' and the type of the Result built in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is OfficeMsoEncodingType.Id, which is also the ResultTypeIds of
    ''' MsoEncodingResolver, so this constant is reached from the encoding value that resolver
    ''' yields.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the identifier can be read without an instance. It is built as
    ''' "office.msoencoding", a dot, and the lowercased Name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoencoding.msoencodingoemcanadianfrench"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the instance and shared identifiers cannot drift apart; editing
    ''' the string in Id changes both.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' "constant" is the image key used by every integer resolver in this file, while
    ''' MsoEncodingResolver uses "msoencoding".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Exported under the same contract; with no parameters, msoEncodingOEMCyrillicII resolves to 866.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEncodingOEMCyrillicIIResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Same shape as the first resolver's action. The nested classes share no code beyond
    ''' ElementResolverAction, so a change to parameter handling in one must be repeated in each.
    ''' </summary>
    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeMsoEncodingType.Id and result IntegerType.Id, matching SubjectTypeIds
            ' and ResultTypeIds below.
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only parameterless access; any argument makes it return False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Yields 866, three above the 863 of msoEncodingOEMCanadianFrench. The literals here
            ' do not follow file order, so each must be kept as written rather than derived from
            ' position.
            Dim res As Result = IntegerType.Result(866)

            ' Same ordering as every Execute here: result first, then the resolved flag, then the
            ' same object returned.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' One action with the Constant attribute, as for the other integer resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Lowercasing folds the trailing "II" to "ii", giving "msoencodingoemcyrillicii", the
            ' tail of Id.
            Return "msoEncodingOEMCyrillicII"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Differs from msoEncodingOEMCyrillicResolver's Id only by the trailing "ii", so the
            ' full string is what tells the two apart.
            Return "office.msoencoding.msoencodingoemcyrillicii"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Exported resolver for msoEncodingOEMCyrillic; with no parameters it yields 855.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEncodingOEMCyrillicResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same subject and result type ids as its siblings; the action name "noparam" repeats
            ' in every resolver because each action lives inside its own class.
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines any access with parameters, leaving the accessor unresolved.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Yields 855, the lowest of the OEM Cyrillic pair; 866 belongs to
            ' msoEncodingOEMCyrillicII.
            Dim res As Result = IntegerType.Result(855)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Constant attribute, single action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingOEMCyrillic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "office.msoencoding.msoencodingoemcyrillic" is a leading part of the CyrillicII Id,
            ' which adds only "ii".
            Return "office.msoencoding.msoencodingoemcyrillic"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Exported resolver for msoEncodingOEMGreek437G, yielding 737 with no parameters.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEncodingOEMGreek437GResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only Has0Params is consulted; no parameter values are read.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Yields 737, the only value in this file below 800 apart from 437 for
            ' msoEncodingOEMUnitedStates.
            Dim res As Result = IntegerType.Result(737)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers the single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The digits survive lowercasing, so the Id tail is "msoencodingoemgreek437g".
            Return "msoEncodingOEMGreek437G"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoencoding.msoencodingoemgreek437g"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Exported resolver for msoEncodingOEMHebrew, yielding 862.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEncodingOEMHebrewResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Parameterless access only; otherwise returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Yields 862, one below the 863 of msoEncodingOEMCanadianFrench; neighbouring values
            ' are easy to swap when editing.
            Dim res As Result = IntegerType.Result(862)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingOEMHebrew"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "office.msoencoding." followed by "msoencodingoemhebrew", the lowercased Name.
            Return "office.msoencoding.msoencodingoemhebrew"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Exported resolver for msoEncodingOEMIcelandic, yielding 861.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEncodingOEMIcelandicResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only an accessor with zero parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Yields 861; 860, 861, 862 and 863 belong to Portuguese, Icelandic, Hebrew and
            ' CanadianFrench respectively.
            Dim res As Result = IntegerType.Result(861)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingOEMIcelandic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name appended to "office.msoencoding.".
            Return "office.msoencoding.msoencodingoemicelandic"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Exported resolver for msoEncodingOEMModernGreek, yielding 869.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEncodingOEMModernGreekResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines access with any argument.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Yields 869, the highest of the OEM values here; it is a different value from the 737
            ' of msoEncodingOEMGreek437G.
            Dim res As Result = IntegerType.Result(869)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingOEMModernGreek"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Id tail "msoencodingoemmoderngreek" from the lowercased Name.
            Return "office.msoencoding.msoencodingoemmoderngreek"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Exported resolver for msoEncodingOEMMultilingualLatinII, yielding 852.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEncodingOEMMultilingualLatinIIResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Parameterless access only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Yields 852, two above the 850 of msoEncodingOEMMultilingualLatinI, whose Name
            ' differs only by the final "I".
            Dim res As Result = IntegerType.Result(852)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingOEMMultilingualLatinII"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Ends in "latinii"; the LatinI Id ends in "latini", so the two differ by one trailing
            ' character.
            Return "office.msoencoding.msoencodingoemmultilinguallatinii"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Exported resolver for msoEncodingOEMMultilingualLatinI, yielding 850.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEncodingOEMMultilingualLatinIResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when Has0Params holds.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Yields 850; with the file's shared Execute ordering it is stored on the accessor
            ' before resolved is set.
            Dim res As Result = IntegerType.Result(850)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingOEMMultilingualLatinI"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "office.msoencoding.msoencodingoemmultilinguallatini", a leading part of the LatinII
            ' Id.
            Return "office.msoencoding.msoencodingoemmultilinguallatini"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Exported resolver for msoEncodingOEMNordic, yielding 865.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEncodingOEMNordicResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines access with parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Yields 865, between 863 for CanadianFrench and 866 for CyrillicII.
            Dim res As Result = IntegerType.Result(865)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingOEMNordic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name "msoencodingoemnordic" after "office.msoencoding.".
            Return "office.msoencoding.msoencodingoemnordic"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Exported resolver for msoEncodingOEMPortuguese, yielding 860.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEncodingOEMPortugueseResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero-parameter access only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Yields 860, the lowest of the 860 to 863 run.
            Dim res As Result = IntegerType.Result(860)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingOEMPortuguese"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Id tail "msoencodingoemportuguese".
            Return "office.msoencoding.msoencodingoemportuguese"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Exported resolver for msoEncodingOEMTurkish, yielding 857.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEncodingOEMTurkishResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines any access carrying arguments.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Yields 857, which lies between the two Cyrillic values 855 and 866 but belongs to
            ' neither.
            Dim res As Result = IntegerType.Result(857)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingOEMTurkish"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name "msoencodingoemturkish" after "office.msoencoding.".
            Return "office.msoencoding.msoencodingoemturkish"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Exported resolver for msoEncodingOEMUnitedStates, yielding 437.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEncodingOEMUnitedStatesResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Parameterless access only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Yields 437, the smallest value in this file; "437" also appears in the Greek437G
            ' name, yet that resolver yields 737, so names and values must be checked separately.
            Dim res As Result = IntegerType.Result(437)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingOEMUnitedStates"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Id tail "msoencodingoemunitedstates".
            Return "office.msoencoding.msoencodingoemunitedstates"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Exported resolver for MsoEncoding. It sits one step above the constants: it takes an Office
''' subject and yields the encoding-typed value that every constant resolver in this file names as
''' its subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoEncodingResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject OfficeType.Id and result OfficeMsoEncodingType.Id, matching SubjectTypeIds
            ' and ResultTypeIds below; the constants use OfficeMsoEncodingType.Id as subject
            ' instead.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoEncodingType.Id)
        End Sub

        ''' <summary>
        ''' Same rule as the constants: any access with parameters is declined.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Creates a fresh Result and sets only its TypeId, so the value carries its type and
            ' no payload. The constant resolvers reached from it never read their subject, so
            ' nothing in this file needs a payload here.
            Dim res As New Result
            res.TypeId = OfficeMsoEncodingType.Id

            ' Result stored before resolved is set, then the same object returned, as in the
            ' constant actions.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    Protected Overrides Sub InitializeMetadata()
        ' None rather than Constant, so this action is not marked as fixed-valued; it yields a
        ' typed Result rather than a number.
        Dim a_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Starts with a capital M, while the constant names start with lowercase "mso".
            ' Lowercased it gives "msoencoding", the last segment of Id and the middle segment of
            ' every constant Id.
            Return "MsoEncoding"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Produces OfficeMsoEncodingType.Id, the same id the constant resolvers declare in
            ' SubjectTypeIds.
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Takes OfficeType.Id as its subject, unlike every other resolver in this file.
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "office.msoencoding" is the leading part of each constant Id, e.g.
            ' "office.msoencoding" plus "." plus "msoencodingoemnordic".
            Return "office.msoencoding"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Uses its own image key "msoencoding" instead of "constant".
            Return "msoencoding"
        End Get
    End Property
End Class

''' <summary>
''' Exported resolver for msoEncodingSimplifiedChineseAutoDetect, yielding 50936 with no parameters.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEncodingSimplifiedChineseAutoDetectResolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines any access carrying arguments.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Yields 50936. It differs by a single digit from the 54936 of
            ' msoEncodingSimplifiedChineseGB18030, so the two literals are easy to confuse when
            ' editing.
            Dim res As Result = IntegerType.Result(50936)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single Constant action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoEncodingSimplifiedChineseAutoDetect"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased Name "msoencodingsimplifiedchineseautodetect" after
            ' "office.msoencoding.".
            Return "office.msoencoding.msoencodingsimplifiedchineseautodetect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Exported resolver for msoEncodingSimplifiedChineseGB18030, yielding 54936 with no parameters.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoEncodingSimplifiedChineseGB18030Resolver
    Inherits AbstractOfficeResolver

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Parameterless access only; otherwise returns False and leaves the accessor unresolved.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                            ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, _
                                 ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object


            ' Yields 54936, the largest value in this file, produced through IntegerType.Result
            ' like the other constants.
            Dim res As Result = IntegerType.Result(54936)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single Constant action, added to _actions once.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The digits in "GB18030" are kept by lowercasing, giving
            ' "msoencodingsimplifiedchinesegb18030" for the Id tail.
            Return "msoEncodingSimplifiedChineseGB18030"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoencoding.msoencodingsimplifiedchinesegb18030"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Returns the shared Id, so instance and shared identifiers stay identical.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class
