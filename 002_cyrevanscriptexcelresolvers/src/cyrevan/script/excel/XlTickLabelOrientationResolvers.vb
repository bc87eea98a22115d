' Five MEF-exported resolvers expose the XlTickLabelOrientation enumeration and four of its
' members to the script engine as a two-step chain. XlTickLabelOrientationResolver takes an
' ExcelType subject and yields a Result whose only assigned field is TypeId, set to
' ExcelXlTickLabelOrientationType.Id. Each member resolver declares that same id as its subject
' and yields a hard-coded integer through Common.IntegerType.Result. Every resolver adds one
' nested action_noparam to _actions in InitializeMetadata, and that action accepts only accessors
' with no parameters. Execute stores the Result in accessor.result, sets accessor.resolved and
' returns the stored object.
Option Strict Off
Option Explicit On

Imports cyrevan.script.excel.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


#Region "resolvers"

''' <summary>
''' xlTickLabelOrientationDownward
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTickLabelOrientationDownwardResolver
    : Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF creates exported parts through a public parameterless constructor, which this empty one
    ''' provides; the resolver's action is built in InitializeMetadata, not here.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Forwards to the shared Id, so the id read from an instance is the same string as the one
    ''' read from the type without an instance.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Built as the enumeration id "excel.xlticklabelorientation", a dot, and the lowercased member
    ''' name. Keep that form and keep it distinct from the other exported ids, since TypeId hands it
    ''' out as this resolver's identity.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xlticklabelorientation.xlticklabelorientationdownward"
        End Get
    End Property

    ''' <summary>
    ''' Differs from the last segment of Id only in letter case: lowercasing
    ''' "xlTickLabelOrientationDownward" gives "xlticklabelorientationdownward".
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTickLabelOrientationDownward"
        End Get
    End Property


    ''' <summary>
    ''' The subject is the result type id of XlTickLabelOrientationResolver further down, which
    ''' places this member under the enumeration instead of directly on an ExcelType value.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTickLabelOrientationType.Id
        End Get
    End Property


    ''' <summary>
    ''' The member evaluates to a plain integer, so the result type is the shared Common.IntegerType
    ''' id rather than an Excel-specific type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' All four member resolvers here share the key "constant"; only the enumeration resolver uses
    ''' a key of its own.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property


    Protected Overrides Sub InitializeMetadata()
        ' CanHaveValue is handed through to the action's base constructor. The enumeration
        ' resolver passes None here, which is the one flag difference between a member action and
        ' the enumeration action.
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CanHaveValue)
        Me._actions.Add(a_noparam)
    End Sub

    ''' <summary>
    ''' xlTickLabelOrientationDownward
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives the action name "noparam" and the same subject and result type ids
            ' the resolver reports in SubjectTypeIds and ResultTypeIds; keep the two pairs
            ' matching when either changes.
            MyBase.New("noparam", attributes, ExcelXlTickLabelOrientationType.Id, Common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                   ByVal scope As Scope,
                                   ByVal context As ElementContext,
                                   ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            ' Reached whenever the accessor carries one or more parameters, so any argument makes
            ' this action decline the access; resolver, scope and context are not consulted.
            Return False

        End Function


        ''' <summary>
        ''' Does not repeat the parameter check and relies on CanHandle having accepted the accessor
        ''' first. Traced: a parameterless access to this member builds
        ''' Common.IntegerType.Result(-4170), stores it in the accessor and returns it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object


            'If desired, do some computing here...
            Dim resultValue As Result = Common.IntegerType.Result(-4170)
            ' The result is stored before resolved is set, so by the time the flag reads True the
            ' accessor already holds the integer.
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' xlTickLabelOrientationHorizontal
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTickLabelOrientationHorizontalResolver
    : Inherits AbstractExcelResolver

    ''' <summary>
    ''' Empty parameterless constructor, the form MEF uses to instantiate this export.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Overrides ReadOnly Property TypeId() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Same shape as the other member ids: the enumeration prefix plus
    ''' "xlticklabelorientationhorizontal", which is the Name below in lower case.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xlticklabelorientation.xlticklabelorientationhorizontal"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTickLabelOrientationHorizontal"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Shares its subject type with the other three orientation members, so all four apply
            ' to the value that XlTickLabelOrientationResolver produces.
            Return ExcelXlTickLabelOrientationType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property


    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CanHaveValue)
        Me._actions.Add(a_noparam)
    End Sub

    ''' <summary>
    ''' xlTickLabelOrientationHorizontal
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTickLabelOrientationType.Id, Common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                   ByVal scope As Scope,
                                   ByVal context As ElementContext,
                                   ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False

        End Function


        ''' <summary>
        ''' Yields Common.IntegerType.Result(-4128). Apart from names and ids, this constant is the
        ''' only difference from the other three orientation members.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object


            'If desired, do some computing here...
            Dim resultValue As Result = Common.IntegerType.Result(-4128)
            accessor.result = resultValue
            ' Marks the accessor resolved after the integer has been placed in it, the same order
            ' as in the other actions.
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' xlTickLabelOrientationUpward
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTickLabelOrientationUpwardResolver
    : Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    Public Overrides ReadOnly Property TypeId() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xlticklabelorientation.xlticklabelorientationupward"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTickLabelOrientationUpward"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTickLabelOrientationType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property


    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CanHaveValue)
        Me._actions.Add(a_noparam)
    End Sub

    ''' <summary>
    ''' xlTickLabelOrientationUpward
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTickLabelOrientationType.Id, Common.IntegerType.Id)

        End Sub

        ''' <summary>
        ''' Same parameterless-only rule as the sibling members: a zero-parameter accessor is
        ''' accepted, and anything else falls through to False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                   ByVal scope As Scope,
                                   ByVal context As ElementContext,
                                   ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False

        End Function


        ''' <summary>
        ''' Traced: with no parameters, CanHandle returns True and this method stores and returns
        ''' Common.IntegerType.Result(-4171). The value is a fixed literal; nothing here derives it
        ''' from the other members.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object


            'If desired, do some computing here...
            Dim resultValue As Result = Common.IntegerType.Result(-4171)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' xlTickLabelOrientationVertical
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTickLabelOrientationVerticalResolver
    : Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    Public Overrides ReadOnly Property TypeId() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xlticklabelorientation.xlticklabelorientationvertical"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTickLabelOrientationVertical"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTickLabelOrientationType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property


    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CanHaveValue)
        Me._actions.Add(a_noparam)
    End Sub

    ''' <summary>
    ''' xlTickLabelOrientationVertical
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTickLabelOrientationType.Id, Common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                   ByVal scope As Scope,
                                   ByVal context As ElementContext,
                                   ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False

        End Function


        ''' <summary>
        ''' Returns Common.IntegerType.Result(-4166) for a parameterless access, written to
        ''' accessor.result before the accessor is flagged resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object


            'If desired, do some computing here...
            Dim resultValue As Result = Common.IntegerType.Result(-4166)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class


''' <summary>
''' XlTickLabelOrientation
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlTickLabelOrientationResolver
    : Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    Public Overrides ReadOnly Property TypeId() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' The enumeration id is the prefix of every member id in this file; for example, appending
    ''' ".xlticklabelorientationvertical" gives the Vertical resolver's id.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xlticklabelorientation"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlTickLabelOrientation"
        End Get
    End Property


    ''' <summary>
    ''' Takes an ExcelType subject, making this the first step of the chain that the four member
    ''' resolvers continue.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property


    ''' <summary>
    ''' This result type id is the subject type of all four member resolvers; changing it here
    ''' without changing them breaks the link between the two steps.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlTickLabelOrientationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlticklabelorientation"
        End Get
    End Property


    ''' <summary>xlTickLabelOrientation</summary>
    Protected Overrides Sub InitializeMetadata()
        ' Passes None instead of CanHaveValue, in line with an Execute that assigns no value to
        ' the Result, only a type id.
        Dim a_noparam As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(a_noparam)
    End Sub


    ''' <summary>
    ''' Enumeration-step action: accepts only parameterless access and returns a typed Result for
    ''' the member resolvers to act on.
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction

        'xlTickLabelOrientation
        ''' <summary>xlTickLabelOrientation</summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelType and result ExcelXlTickLabelOrientationType, the same pair the
            ' enclosing resolver reports.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlTickLabelOrientationType.Id)

        End Sub


        'xlTickLabelOrientation
        ''' <summary>xlTickLabelOrientation</summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False

        End Function


        'xlTickLabelOrientation
        ''' <summary>xlTickLabelOrientation</summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                       ByVal scope As Scope,
                                       ByVal context As ElementContext,
                                       ByVal accessor As ElementAccessor) As Object

            ' A new Result is created on each call, so one evaluation's result is never the object
            ' returned by another.
            Dim resultValue As Result = New Result()
            ' TypeId is the only field set. It is this type id, not any value, that matches the
            ' subject type the member resolvers declare.
            resultValue.TypeId = ExcelXlTickLabelOrientationType.Id
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class 'action_noparam
End Class 'XlTickLabelOrientationResolver

#End Region
