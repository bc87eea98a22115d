Imports cyrevan.script.common

''' <summary>
''' sigtypeMax : constant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class sigtypeMaxResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Constant action on a SignatureType handle; it takes no arguments and yields 3.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction


        ''' <summary>
        ''' Same constructor shape as the provider detail actions, but the subject is
        ''' OfficeSignatureTypeType.Id, so these actions attach to SignatureType handles instead.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject OfficeSignatureTypeType.Id must match SubjectTypeIds, and result
            ' IntegerType.Id must match ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeSignatureTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True exactly when the accessor carries no parameters; resolver, scope and context play
        ''' no part.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then Return True

            ' Reached when Has0Params is False, that is, when at least one argument is present.
            Return False
        End Function

        ''' <summary>
        ''' Wraps the literal with IntegerType.Result, writes it to accessor.result, sets
        ''' accessor.resolved, then returns accessor.result, so return value and accessor agree.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Object

            ' 3 is one above the largest other code here (sigtypeSignatureLine, 2); the group
            ' runs from 0 to 3 with no gaps.
            Dim k As Result = IntegerType.Result(3)
            ' Storing on the accessor lets a caller that keeps only the accessor still see the
            ' value.
            accessor.result = k
            ' Set after the result is written, so within this method resolved never reads True
            ' while the result is still unset.
            accessor.resolved = True
            ' Reading back from accessor.result gives the same value as k, taken from where the
            ' caller will also find it.
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Constant; SignatureTypeResolver itself registers with None.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigtypeMax"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type here is IntegerType.Id, the same id the constructor passes as the
            ' action's result.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Equal to the subject id passed in the action's constructor above.
            Return OfficeSignatureTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' SignatureTypeResolver.Id, then ".", then the lowercased Name.
            Return "office.signaturetype.sigtypemax"
        End Get
    End Property

    ''' <summary>
    ''' TypeId simply returns the shared Id, so code holding an instance and code using the class
    ''' name get the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Returns "constant", the same key as each resolver in this group.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' sigtypeNonVisible : constant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class sigtypeNonVisibleResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Yields 1 on a SignatureType handle.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction


        ''' <summary>
        ''' Subject and result ids match this class's SubjectTypeIds and ResultTypeIds below.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Example: sigtypeNonVisible with no arguments gets True; with two arguments it gets
        ''' False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Boolean

            ' Declines when any argument is given.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        ''' <summary>
        ''' Produces Result(1) whatever scope and context hold; only the accessor is touched.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Object

            ' 1 also appears as siglnimgUnsigned and sigprovdetHashAlgorithm; codes repeat
            ' across subject types.
            Dim k As Result = IntegerType.Result(1)
            accessor.result = k
            accessor.resolved = True
            ' Hands back the value just stored on the accessor.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' One action only, flagged Constant, added to the inherited _actions list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigtypeNonVisible"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix "office.signaturetype." plus the lowercased Name, "sigtypenonvisible".
            Return "office.signaturetype.sigtypenonvisible"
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
''' sigtypeSignatureLine : constant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class sigtypeSignatureLineResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Yields 2, the largest sigtype code below sigtypeMax.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction


        ''' <summary>
        ''' Constructor identical to the other sigtype actions; the subject id ties it to
        ''' SignatureType handles.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Has0Params is the only test, so any argument list, however short, gets False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then Return True

            Return False
        End Function

        ''' <summary>
        ''' Example: a bare sigtypeSignatureLine leaves accessor.result holding Result(2) and
        ''' accessor.resolved True, and returns that same Result(2).
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Object

            ' Execute ignores scope and context; the result depends on nothing but this
            ' literal.
            Dim k As Result = IntegerType.Result(2)
            ' Result is assigned first so the value is in place before the resolved flag is
            ' raised.
            accessor.result = k
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers the single Constant action; no parameterized variant exists for this name.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigtypeSignatureLine"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject type OfficeSignatureTypeType.Id is shared by all four resolvers in this
            ' group.
            Return OfficeSignatureTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The last segment, "sigtypesignatureline", is Name lowercased.
            Return "office.signaturetype.sigtypesignatureline"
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
''' sigtypeUnknown : constant
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class sigtypeUnknownResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Yields 0 on a SignatureType handle.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction


        ''' <summary>
        ''' Same base arguments as the other three sigtype actions: "noparam", the passed
        ''' attributes, OfficeSignatureTypeType.Id and IntegerType.Id.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeSignatureTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True for an accessor with zero parameters and False otherwise.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then Return True

            Return False
        End Function

        ''' <summary>
        ''' Zero is wrapped like any other literal; nothing here treats it as empty or missing.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                       scope As Scope,
                       context As ElementContext,
                       accessor As ElementAccessor) As Object

            ' 0 is a valid code, the lowest in this group.
            Dim k As Result = IntegerType.Result(0)
            accessor.result = k
            accessor.resolved = True
            ' Returns Result(0), the value just stored on the accessor.
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Constant with no parameters, like the other three sigtype resolvers.
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    ''' <summary>
    ''' Name "sigtypeUnknown" lowercased gives "sigtypeunknown", the last segment of Id below.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "sigtypeUnknown"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Integer result id, the same for all four sigtype resolvers.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.signaturetype.sigtypeunknown"
        End Get
    End Property

    ''' <summary>
    ''' Forwards to Id, so changing the literal above changes both identifiers together.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The "constant" key pairs with the Constant attribute used in InitializeMetadata, though the
    ''' two are set separately.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

End Class
