' Five MEF-exported resolvers give scripts the XlTickLabelPosition enumeration and its members
' High, Low, NextToAxis and None. XlTickLabelPositionResolver accepts an ExcelType subject and
' returns a Result carrying only the type id ExcelXlTickLabelPositionType.Id. Each member resolver
' takes that id as its subject and returns a fixed Common.IntegerType value. Each resolver
' registers a single nested action_noparam from InitializeMetadata. Its CanHandle admits only
' parameterless accessors, and its Execute fills accessor.result, sets accessor.resolved and
' returns the Result. The member integers are literals in Execute and are the only code difference
' between the four members.
Option Strict Off
Option Explicit On

Imports cyrevan.script.excel.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


#Region "resolvers"

''' <summary>
''' xlTickLabelPositionHigh
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTickLabelPositionHighResolver
    : Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF needs a public parameterless constructor to create this export. It has no work to do
    ''' because the action list is filled in InitializeMetadata.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Returns the shared Id, so code holding only the type and code holding an instance see the
    ''' same id.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return Id
        End Get
    End Property


    ''' <summary>
    ''' Id form: "excel.xlticklabelposition", a dot, then Name in lower case; for this member that
    ''' gives "xlticklabelpositionhigh".
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xlticklabelposition.xlticklabelpositionhigh"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTickLabelPositionHigh"
        End Get
    End Property


    ''' <summary>
    ''' Declares the enumeration's result type as the subject, so this member is reached through
    ''' XlTickLabelPositionResolver and not straight from an ExcelType value.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTickLabelPositionType.Id
        End Get
    End Property


    ''' <summary>
    ''' Result is a plain integer under the common integer type, the same id passed as result type
    ''' to the action below.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return Common.IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The "constant" key is shared by every member resolver in this file.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property


    Protected Overrides Sub InitializeMetadata()
        ' The CanHaveValue flag goes into the action's base constructor. The enumeration resolver
        ' uses None, so the flag separates the two kinds of action.
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CanHaveValue)
        Me._actions.Add(a_noparam)
    End Sub

    ''' <summary>
    ''' xlTickLabelPositionHigh
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes "noparam" and the same subject and result ids as SubjectTypeIds and
            ' ResultTypeIds; the resolver and its action must describe the same pair.
            MyBase.New("noparam", attributes, ExcelXlTickLabelPositionType.Id, Common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                   ByVal scope As Scope,
                                   ByVal context As ElementContext,
                                   ByVal accessor As ElementAccessor) As Boolean

            ' Only a parameterless accessor is accepted; resolver, scope and context play no part
            ' in the decision.
            If accessor.Has0Params Then
                Return True
            End If

            Return False

        End Function


        ''' <summary>
        ''' Traced: an accessor with no parameters passes CanHandle, and this method wraps -4127 in
        ''' Common.IntegerType.Result, stores it and returns it. There is no second parameter check
        ''' here.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object


            'If desired, do some computing here...
            Dim resultValue As Result = Common.IntegerType.Result(-4127)
            ' The value goes into the accessor before resolved is set to True, so a resolved
            ' accessor already has its result in place.
            accessor.result = resultValue
            accessor.resolved = True
            ' Returns the stored object itself, so the return value and accessor.result are the
            ' same Result.
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' xlTickLabelPositionLow
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTickLabelPositionLowResolver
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
    ''' Same prefix rule, ending in "xlticklabelpositionlow".
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xlticklabelposition.xlticklabelpositionlow"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTickLabelPositionLow"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same subject type as the other position members.
            Return ExcelXlTickLabelPositionType.Id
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
        ' One CanHaveValue action, identical in shape to the High resolver's.
        Dim a_noparam As New action_noparam(ResolverActionAttributes.CanHaveValue)
        Me._actions.Add(a_noparam)
    End Sub

    ''' <summary>
    ''' xlTickLabelPositionLow
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTickLabelPositionType.Id, Common.IntegerType.Id)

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
        ''' Returns Common.IntegerType.Result(-4134) for a parameterless access; the literal here is
        ''' all that separates it from the High action.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object


            'If desired, do some computing here...
            Dim resultValue As Result = Common.IntegerType.Result(-4134)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' xlTickLabelPositionNextToAxis
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTickLabelPositionNextToAxisResolver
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
    ''' Lowercased member name "xlticklabelpositionnexttoaxis" after the enumeration prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xlticklabelposition.xlticklabelpositionnexttoaxis"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTickLabelPositionNextToAxis"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTickLabelPositionType.Id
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
    ''' xlTickLabelPositionNextToAxis
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTickLabelPositionType.Id, Common.IntegerType.Id)

        End Sub

        ''' <summary>
        ''' Declines any accessor that carries parameters, like every member action in this file.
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
        ''' Yields Common.IntegerType.Result(4), the one positive constant among the position
        ''' members; the code treats it no differently from the negative ones.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object


            'If desired, do some computing here...
            Dim resultValue As Result = Common.IntegerType.Result(4)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class

''' <summary>
''' xlTickLabelPositionNone
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTickLabelPositionNoneResolver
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
    ''' Id ends in "xlticklabelpositionnone", which differs from Name "xlTickLabelPositionNone" only
    ''' in case.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xlticklabelposition.xlticklabelpositionnone"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTickLabelPositionNone"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTickLabelPositionType.Id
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
    ''' xlTickLabelPositionNone
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTickLabelPositionType.Id, Common.IntegerType.Id)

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
        ''' Yields Common.IntegerType.Result(-4142). xlTickMarkNoneResolver yields the same integer,
        ''' so the integer alone does not tell the two members apart; their subject types differ.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object


            'If desired, do some computing here...
            Dim resultValue As Result = Common.IntegerType.Result(-4142)
            accessor.result = resultValue
            ' resolved follows the assignment of result, as in the other actions.
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
End Class


''' <summary>
''' XlTickLabelPosition
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlTickLabelPositionResolver
    : Inherits AbstractExcelResolver

    ''' <summary>
    ''' Parameterless constructor for MEF, like the members' constructors.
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
    ''' The enumeration id, and the prefix of all four member ids in this file.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            'Definition unique computed id,tied to the .net Type
            Return "excel.xlticklabelposition"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlTickLabelPosition"
        End Get
    End Property


    ''' <summary>
    ''' ExcelType subject: this is the step taken before any member resolver can apply.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property


    ''' <summary>
    ''' Must equal the SubjectTypeIds of the member resolvers; it is the type id that links the
    ''' enumeration step to the member step.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlTickLabelPositionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Own lowercased name as key instead of "constant".
            Return "xlticklabelposition"
        End Get
    End Property


    ''' <summary>xlTickLabelPosition</summary>
    Protected Overrides Sub InitializeMetadata()
        ' None, unlike the members' CanHaveValue; Execute here assigns a type id to the Result but
        ' no value.
        Dim a_noparam As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(a_noparam)
    End Sub


    ''' <summary>
    ''' Action for the enumeration step, returning a Result that only names a type.
    ''' </summary>
    Public Class action_noparam
        : Inherits ElementResolverAction

        'xlTickLabelPosition
        ''' <summary>xlTickLabelPosition</summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' ExcelType in, ExcelXlTickLabelPositionType out, mirroring the enclosing resolver's
            ' declarations.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlTickLabelPositionType.Id)

        End Sub


        'xlTickLabelPosition
        ''' <summary>xlTickLabelPosition</summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If

            Return False

        End Function


        'xlTickLabelPosition
        ''' <summary>xlTickLabelPosition</summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                       ByVal scope As Scope,
                                       ByVal context As ElementContext,
                                       ByVal accessor As ElementAccessor) As Object

            ' A fresh Result is created on each call; only its TypeId is assigned before it is
            ' stored.
            Dim resultValue As Result = New Result()
            ' This type id is what the member resolvers declare as subject, so a Result produced
            ' here is what they can continue from.
            resultValue.TypeId = ExcelXlTickLabelPositionType.Id
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class 'action_noparam
End Class 'XlTickLabelPositionResolver

#End Region
