Imports System.Drawing.Printing



''' <summary>
''' A print document that holds the lines to print in document1. rowcount and bit are plain stored
''' values.
''' </summary>
Public Class SchedulePrintDocument
    Inherits System.Drawing.Printing.PrintDocument
    Private m_text() As String


#Region "globals"
    Private Textcount As Integer
    Private m_bitnum As Integer

#End Region
    Property document1() As String()
        Get


            Return m_text

        End Get
        Set(ByVal Value() As String)


            m_text = Value

        End Set
    End Property


    Property rowcount() As Integer
        Get

            Return Textcount

        End Get
        Set(ByVal Value As Integer)
            Textcount = Value

        End Set
    End Property

    Property bit() As Integer
        Get

            Return m_bitnum

        End Get
        Set(ByVal Value As Integer)
            m_bitnum = Value

        End Set
    End Property

    ''' <summary>
    ''' The constructor stores the given array through document1.
    ''' </summary>
    Sub New(ByVal text() As String)
        'Set the text to the internal variable.
        document1 = text

    End Sub


End Class
