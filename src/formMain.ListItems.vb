' Holds three small record types for the form: files with their source, destination and in-package
' path; commands; and packages to combine. Each constructor bumps a counter on formMain and copies
' it into id, so every type gets its own numbering in creation order.
Imports System.Xml.XPath
Imports System.IO.Compression

Partial Public Class formMain
    Inherits System.Windows.Forms.Form

    Private Class TFile

        ''' <summary>
        ''' Path fields start as empty strings rather than Nothing, so they can be read before
        ''' assignment without a null check.
        ''' </summary>
        Public destination As String = ""
        Public pathInsideOIVFile As String = ""
        Public sourceFolder As String = ""

        '{Use to automatic increment of id when new object is created}
        Private iId As Integer
        Private sName As String

        Public Property id() As Integer
            Get
                Return iId
            End Get
            Set(ByVal Value As Integer)
                iId = Value
            End Set
        End Property

        Public Property fileName() As String
            Get
                Return sName
            End Get
            Set(ByVal Value As String)
                sName = Value
            End Set
        End Property

        Sub New()

            ' The counter is incremented before it is copied, so each new TFile gets the next
            ' value: with fileIDAux at 4, this object gets id 5.
            fileIDAux = fileIDAux + 1
            id = fileIDAux

        End Sub

    End Class 'declare the 'TFile' class


    Private Class TCommand
        '{Use to automatic increment of id when new object is created}
        Private iId As Integer
        Private sCommand As String

        Public Property id() As Integer
            Get
                Return iId
            End Get
            Set(ByVal Value As Integer)
                iId = Value
            End Set
        End Property

        Public Property command() As String
            Get
                Return sCommand
            End Get
            Set(ByVal Value As String)
                sCommand = Value
            End Set
        End Property

        Sub New()
            ' Numbering works as in TFile but uses its own counter, so command ids run
            ' independently of file ids.
            commandIDAux = commandIDAux + 1
            id = commandIDAux
        End Sub
    End Class 'declare the 'TCommand' class

    Private Class TPackageToCombine
        '{Use to automatic increment of id when new object is created}

        Private idValue As Integer
        Private fileNameValue As String

        Public Property id() As Integer
            Get
                Return idValue
            End Get
            Set(ByVal Value As Integer)
                idValue = Value
            End Set
        End Property

        Public Property fileName() As String
            Get
                Return fileNameValue
            End Get
            Set(ByVal Value As String)
                fileNameValue = Value
            End Set
        End Property


        Sub New()
            ' Setting id later through the property does not move packageIDAux, so an object built
            ' afterwards can repeat a value that was set by hand.
            packageIDAux = packageIDAux + 1
            id = packageIDAux
        End Sub


    End Class 'declare the 'TPackageToCombine' class

End Class
