Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF as an IElementResolver. Script constant msoSearchInCustom on the
''' MsoSearchIn enumeration, which yields the integer 3.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSearchInCustomResolver : Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The subject OfficeMsoSearchInType.Id and the result IntegerType.Id must stay equal to
    ''' SubjectTypeIds and ResultTypeIds below.
    ''' </summary>
    Class action_noparam : Inherits ElementResolverAction
        ''' <summary>
        ''' Each instance is created once, in InitializeMetadata, with the attributes given there.
        ''' The base call fixes the action name "noparam" and the subject and result type ids this
        ''' action works with.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoSearchInType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Execute does not check the argument count again, so this test is the only place in the
        ''' class that enforces the no-argument rule.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only the form with no parameters. An access with arguments is declined
            ' by this action.
            If (accessor.Has0Params) Then Return True
            ' Reached for any access with one or more arguments, such as msoSearchInCustom(1),
            ' which this action reports it cannot handle.
            Return False
        End Function

        ''' <summary>
        ''' The value is a literal, so resolver, scope and context go unused and every call yields
        ''' 3.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 3 is the highest value in this file: MyComputer is 0, Outlook is 1,
            ' MyNetworkPlaces is 2 and Custom is 3.
            Dim res = IntegerType.Result(3)
            ' The resolved flag is set before returning, and the returned object is the one
            ' stored on the accessor.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers a single action, so the no-argument form is the only access this resolver offers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Member constants use 128, while the MsoSearchIn entry uses 0.
        Dim action_noparam As New action_noparam(128)
        ' The local has the same name as the nested class. In the New expression above the name
        ' means the type; from here on it means the instance.
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Name keeps the script spelling with its casing. Id below uses the same text lowercased, so
    ''' renaming one means updating the other.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSearchInCustom"
        End Get
    End Property

    ''' <summary>
    ''' Must agree with the result id passed in the action's constructor, since both describe the
    ''' same integer output.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the enumeration type, so this constant is reached through a value whose
    ''' TypeId is OfficeMsoSearchInType.Id, such as the Result that MsoSearchInResolver builds.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSearchInType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared, so the Id is available without an instance. Overloads hides any same-signature Id
    ''' inherited from the base class, and TypeId below forwards here so the static and instance
    ''' lookups give the same string.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id() As String
        Get
            ' This is the enumeration Id "office.msosearchin", a dot and the lowercased Name
            ' "msoSearchInCustom".
            Return "office.msosearchin.msosearchincustom"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id rather than a second literal, so the two cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' All members share the "constant" image key.
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' Script constant msoSearchInMyComputer, which yields 0.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSearchInMyComputerResolver : Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Same shape as the Custom action; only the integer in Execute differs.
    ''' </summary>
    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoSearchInType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A single argument is enough to make this False.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Trace for msoSearchInMyComputer: an access without arguments passes CanHandle, then this
        ''' method wraps 0 in an IntegerType result, stores it, marks the accessor resolved and
        ''' returns it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 0 is this member's value and is returned like any other.
            Dim res = IntegerType.Result(0)
            accessor.result = res
            accessor.resolved = True
            ' Returns the stored field rather than the local, so the caller gets exactly what the
            ' accessor holds.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Uses the same 128 as the other member constants.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(128)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSearchInMyComputer"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSearchInType.Id
        End Get
    End Property


    ''' <summary>
    ''' "office.msosearchin", a dot and the lowercased Name "msoSearchInMyComputer" give this
    ''' string.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.msosearchin.msosearchinmycomputer"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Same key as the other members, unlike the enumeration entry's "msosearchin".
            Return "constant"
        End Get
    End Property
End Class
''' <summary>
''' Script constant msoSearchInMyNetworkPlaces, which yields 2.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSearchInMyNetworkPlacesResolver : Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Only the literal in Execute sets this class apart from its siblings.
    ''' </summary>
    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoSearchInType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 2 differs from the 0, 1 and 3 used by the other members, so each constant yields a
            ' distinct integer.
            Dim res = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(128)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The lowercased form of this Name is the last segment of the Id below.
            Return "msoSearchInMyNetworkPlaces"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSearchInType.Id
        End Get
    End Property


    Public Overloads Shared ReadOnly Property Id() As String
        Get
            ' Built by the same rule as the other member Ids: enumeration prefix, a dot, then the
            ' lowercased Name.
            Return "office.msosearchin.msosearchinmynetworkplaces"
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
''' Script constant msoSearchInOutlook, which yields 1.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoSearchInOutlookResolver : Inherits AbstractOfficeResolver

    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoSearchInType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' As with the other members, any argument rejects the access.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 1 is the value for msoSearchInOutlook.
            Dim res = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(128)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Must stay in step with the Id below, which is this text lowercased.
            Return "msoSearchInOutlook"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoSearchInType.Id
        End Get
    End Property


    Public Overloads Shared ReadOnly Property Id() As String
        Get
            ' "office.msosearchin" + "." + "msosearchinoutlook".
            Return "office.msosearchin.msosearchinoutlook"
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
''' Enumeration entry MsoSearchIn, read on the Office object. It yields the enumeration type
''' rather than a value, and the member constants above take that type as their subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class MsoSearchInResolver : Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Differs from the member actions in its type pair and in returning a typed marker with no
    ''' value.
    ''' </summary>
    Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result are the reverse of the members' pair: Office goes in and
            ' OfficeMsoSearchInType comes out.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoSearchInType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The entry is read without arguments, like the constants it leads to.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Builds a plain Result rather than an IntegerType result, because the entry stands for
        ''' the enumeration itself.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                          ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' No value is carried. The TypeId is what the member resolvers match.
            Dim res = New Result()
            ' This TypeId equals the SubjectTypeIds of all four member resolvers above. That match
            ' is the link that lets a member be read after the entry.
            res.TypeId = OfficeMsoSearchInType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' 0 is used here, unlike the 128 on the members.
        Dim action_noparam As New action_noparam(0)
        ' As with the members, a single action is the only one registered.
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoSearchIn"
        End Get
    End Property

    ''' <summary>
    ''' Must match the result id in the action's constructor and the TypeId that Execute sets, all
    ''' OfficeMsoSearchInType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoSearchInType.Id
        End Get
    End Property

    ''' <summary>
    ''' OfficeType.Id is the subject here, where the members use OfficeMsoSearchInType.Id. The entry
    ''' is therefore read on the Office object and sits one step before the constants.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property


    Public Overloads Shared ReadOnly Property Id() As String
        Get
            ' Prefix of every member Id in this file.
            Return "office.msosearchin"
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the shared Id, like the member resolvers.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' This key is specific to the enumeration entry, while its members all use "constant".
            Return "msosearchin"
        End Get
    End Property
End Class
