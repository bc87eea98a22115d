' Exposes a set of named integer constants to the script engine, with one MEF-exported resolver
' class per name, each tied to the OfficeMsoWarpFormatType subject and returning IntegerType.
' Every class has the same shape. InitializeMetadata registers a single nested action_noparam.
' That action's CanHandle accepts an element access only when it carries zero parameters, and its
' Execute wraps a hard-coded integer in IntegerType.Result, stores it on the accessor and marks
' the accessor resolved. In every class shown, the returned value is one less than the number in
' the class name, so msoWarpFormat2 yields 1 and msoWarpFormat36 yields 35. Classes appear in text
' order of their names, which is why 2 sits between 29 and 30 and 3 follows 36.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script

#Region "MsoWarpFormat"

''' <summary>
''' The MEF export under the IElementResolver contract lets a composition container that imports
''' IElementResolver find this class without explicit registration. The class declares no
''' constructor, so the implicit parameterless one is what MEF uses to create it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat28Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the one action this resolver offers in the inherited _actions list. A
    ''' zero-argument access is the only call shape any code in this class accepts.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' ResolverActionAttributes.Default is passed unchanged into the action's constructor,
        ' which hands it to the base action.
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    ''' <summary>
    ''' This is the script-facing name of the constant. Id below is a separate string: the
    ''' lower-cased name with an office.msowarpformat prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat28"
        End Get
    End Property

    ''' <summary>
    ''' This must stay equal to the fourth argument the nested action passes to its base
    ''' constructor. Otherwise the resolver and its action would advertise different result types.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Mirrors the third argument of the action's base constructor, so resolver and action name the
    ''' same subject type.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read from the class without an instance. TypeId returns this same
    ''' value, which keeps a single source for the string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msowarpformat.msowarpformat28"
        End Get
    End Property

    ''' <summary>
    ''' Routes the instance-level id through the shared Id, so editing Id updates both.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every resolver in this file returns the same image key, constant.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver declares its own nested action_noparam. That is how the returned integer can
    ''' differ per class while all other members stay identical.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the action name noparam, the caller's attributes, the subject type id and the
            ' result type id to the base class, in that order.
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        ''' <summary>
        ''' Accepts the access only when the accessor reports zero parameters and declines any
        ''' argument list. The If wrapper returns the same Boolean that Has0Params gives.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Uses only accessor; resolver, scope and context play no part in the result. Execute does
        ''' not recheck Has0Params itself.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Worked number: msoWarpFormat28 takes 28, subtracts one and yields 27.
            Dim myresult = IntegerType.Result(27)
            ' Writing the result onto the accessor lets code holding the accessor read the outcome
            ' without the return value.
            accessor.result = myresult
            ' Setting resolved marks the accessor as having a result.
            accessor.resolved = True
            ' Returns the value just stored, so the return value and accessor.result are the same
            ' object.
            Return accessor.result

        End Function

    End Class
End Class

''' <summary>
''' This resolver is exported under IElementResolver like the others and differs from
''' msoWarpFormat28Resolver only in its name, id and returned value.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat29Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds the nested action_noparam of this class, not that of another resolver. The nested
    ''' classes share a simple name but each is scoped to its outer class.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    ''' <summary>
    ''' Changing this string also requires changing Id to keep the lower-cased pattern consistent.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat29"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id is msowarpformat29 under the office.msowarpformat prefix, matching the lower-cased
    ''' Name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msowarpformat.msowarpformat29"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids here repeat SubjectTypeIds and ResultTypeIds of the outer
            ' class and must be changed together with them.
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any access that passes arguments is rejected here.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' msoWarpFormat29 yields 28, one below the number in its name.
            Dim myresult = IntegerType.Result(28)
            accessor.result = myresult
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class
End Class

''' <summary>
''' Sorted by name rather than number, the resolver for 2 sits after 29 and before 30 in this file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat2Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One action, accepting only a zero-parameter access, is registered for this constant.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The single-digit suffix carries no padding, so the id is msowarpformat2, not
            ' msowarpformat02.
            Return "office.msowarpformat.msowarpformat2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Has0Params is the only check, so the action depends on nothing else from the access.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' msoWarpFormat2 yields 1, the smallest value produced in this file.
            Dim myresult = IntegerType.Result(1)
            ' The accessor carries the outcome for any later reader of accessor.result.
            accessor.result = myresult
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class
End Class

''' <summary>
''' Resolver for msoWarpFormat30, the first name past 29 in text order.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat30Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The _actions list is inherited, so the base class owns it and this method only adds to it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat30"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Ids of all resolvers here share the office.msowarpformat prefix and differ only in
            ' the trailing number.
            Return "office.msowarpformat.msowarpformat30"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' msoWarpFormat30 yields 29.
            Dim myresult = IntegerType.Result(29)
            accessor.result = myresult
            ' Marking resolved after assigning result means that once the flag is True, result
            ' already holds the value.
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class
End Class

''' <summary>
''' Resolver for msoWarpFormat31, which has the same structure as its neighbours.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat31Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat31"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id carries the suffix 31 to match Name.
            Return "office.msowarpformat.msowarpformat31"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Rejects calls that supply parameters, because Has0Params is False for them.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' msoWarpFormat31 yields 30, continuing the rule that each value is one below the
            ' number in its name.
            Dim myresult = IntegerType.Result(30)
            accessor.result = myresult
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class
End Class

''' <summary>
''' Resolver for msoWarpFormat32.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat32Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat32"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id is msowarpformat32 under the shared prefix.
            Return "office.msowarpformat.msowarpformat32"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero-parameter accesses are the only ones accepted.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' msoWarpFormat32 yields 31.
            Dim myresult = IntegerType.Result(31)
            accessor.result = myresult
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class
End Class

''' <summary>
''' Resolver for msoWarpFormat33.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat33Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat33"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id matches the lower-cased form of Name, msowarpformat33.
            Return "office.msowarpformat.msowarpformat33"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' msoWarpFormat33 yields 32.
            Dim myresult = IntegerType.Result(32)
            accessor.result = myresult
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class
End Class

''' <summary>
''' Resolver for msoWarpFormat34.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat34Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat34"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id carries the suffix 34 under the office.msowarpformat prefix.
            Return "office.msowarpformat.msowarpformat34"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' msoWarpFormat34 yields 33.
            Dim myresult = IntegerType.Result(33)
            accessor.result = myresult
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class
End Class

''' <summary>
''' Resolver for msoWarpFormat35.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat35Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat35"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id carries the suffix 35 to match Name.
            Return "office.msowarpformat.msowarpformat35"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' msoWarpFormat35 yields 34.
            Dim myresult = IntegerType.Result(34)
            accessor.result = myresult
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class
End Class

''' <summary>
''' Resolver for msoWarpFormat36, the highest suffix in this file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat36Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat36"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id is msowarpformat36 under the shared prefix.
            Return "office.msowarpformat.msowarpformat36"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' msoWarpFormat36 yields 35, the largest value produced here.
            Dim myresult = IntegerType.Result(35)
            accessor.result = myresult
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class
End Class

''' <summary>
''' Resolver for msoWarpFormat3. It comes after 36 because names are ordered as text.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat3Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' There is no zero padding here either: the id ends in msowarpformat3.
            Return "office.msowarpformat.msowarpformat3"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' msoWarpFormat3 yields 2.
            Dim myresult = IntegerType.Result(2)
            accessor.result = myresult
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class
End Class

''' <summary>
''' Resolver for msoWarpFormat4.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat4Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat4"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id carries the suffix 4 to match Name.
            Return "office.msowarpformat.msowarpformat4"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' msoWarpFormat4 yields 3.
            Dim myresult = IntegerType.Result(3)
            accessor.result = myresult
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class
End Class

''' <summary>
''' Resolver for msoWarpFormat5.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat5Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat5"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id is msowarpformat5 under the office.msowarpformat prefix.
            Return "office.msowarpformat.msowarpformat5"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' msoWarpFormat5 yields 4.
            Dim myresult = IntegerType.Result(4)
            accessor.result = myresult
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class
End Class

''' <summary>
''' Resolver for msoWarpFormat6.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat6Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat6"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id carries the suffix 6 under the shared prefix.
            Return "office.msowarpformat.msowarpformat6"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' msoWarpFormat6 yields 5.
            Dim myresult = IntegerType.Result(5)
            accessor.result = myresult
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class
End Class

''' <summary>
''' Resolver for msoWarpFormat7.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat7Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat7"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id ends in msowarpformat7, matching the lower-cased Name.
            Return "office.msowarpformat.msowarpformat7"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' msoWarpFormat7 yields 6.
            Dim myresult = IntegerType.Result(6)
            accessor.result = myresult
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class
End Class

''' <summary>
''' Resolver for msoWarpFormat8, the last class in this file.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoWarpFormat8Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the single zero-parameter action, as every other resolver here does.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim nopara = New action_noparam(ResolverActionAttributes.Default)
        _actions.Add(nopara)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoWarpFormat8"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoWarpFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id carries the suffix 8 to match Name.
            Return "office.msowarpformat.msowarpformat8"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoWarpFormatType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Declines any access that carries parameters.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' msoWarpFormat8 yields 7.
            Dim myresult = IntegerType.Result(7)
            accessor.result = myresult
            accessor.resolved = True
            ' Returns the stored result, the same object now held on the accessor.
            Return accessor.result

        End Function

    End Class
End Class

#End Region
