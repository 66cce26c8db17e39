Option Strict Off

Namespace TDSCSI

    Public Delegate Sub DownCSIFileCompletedEventHandler(ByVal sender As Object, ByVal e As DownCSIFileCompletedEventArgs)

    ''' <summary>The reply of an asynchronous DownCSIFile call.</summary>
    Public Class DownCSIFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub ChkITaxLoginCompletedEventHandler(ByVal sender As Object, ByVal e As ChkITaxLoginCompletedEventArgs)

    ''' <summary>The reply of an asynchronous ChkITaxLogin call.</summary>
    Public Class ChkITaxLoginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGet26ASCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGet26ASCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGet26AS call.</summary>
    Public Class JALRIVIAGet26ASCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGet26ASViewCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGet26ASViewCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGet26ASView call.</summary>
    Public Class JALRIVIAGet26ASViewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetITRVCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetITRVCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetITRV call.</summary>
    Public Class JALRIVIAGetITRVCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetITRV_NewCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetITRV_NewCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetITRV_New call.</summary>
    Public Class JALRIVIAGetITRV_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetACKCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetACKCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetACK call.</summary>
    Public Class JALRIVIAGetACKCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetACK_NewCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetACK_NewCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetACK_New call.</summary>
    Public Class JALRIVIAGetACK_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetITRVReceiptCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetITRVReceiptCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetITRVReceipt call.</summary>
    Public Class JALRIVIAGetITRVReceiptCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetITRVReceipt_NewCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetITRVReceipt_NewCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetITRVReceipt_New call.</summary>
    Public Class JALRIVIAGetITRVReceipt_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetITRVShowReceiptCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetITRVShowReceiptCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetITRVShowReceipt call.</summary>
    Public Class JALRIVIAGetITRVShowReceiptCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetITRVShowReceipt_NewCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetITRVShowReceipt_NewCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetITRVShowReceipt_New call.</summary>
    Public Class JALRIVIAGetITRVShowReceipt_NewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetRefundStatusCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetRefundStatusCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetRefundStatus call.</summary>
    Public Class JALRIVIAGetRefundStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetReturnsCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetReturnsCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetReturns call.</summary>
    Public Class JALRIVIAGetReturnsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetCAListCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetCAListCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetCAList call.</summary>
    Public Class JALRIVIAGetCAListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetCAClientListCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetCAClientListCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetCAClientList call.</summary>
    Public Class JALRIVIAGetCAClientListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIADisEngageCACompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIADisEngageCACompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIADisEngageCA call.</summary>
    Public Class JALRIVIADisEngageCACompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetITaxProfileCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetITaxProfileCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetITaxProfile call.</summary>
    Public Class JALRIVIAGetITaxProfileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub SendEMailCompletedEventHandler(ByVal sender As Object, ByVal e As SendEMailCompletedEventArgs)

    ''' <summary>The reply of an asynchronous SendEMail call.</summary>
    Public Class SendEMailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub SendBulkEMailCompletedEventHandler(ByVal sender As Object, ByVal e As SendBulkEMailCompletedEventArgs)

    ''' <summary>The reply of an asynchronous SendBulkEMail call.</summary>
    Public Class SendBulkEMailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub GetJALRIVIAElectCompletedEventHandler(ByVal sender As Object, ByVal e As GetJALRIVIAElectCompletedEventArgs)

    ''' <summary>The reply of an asynchronous GetJALRIVIAElect call.</summary>
    Public Class GetJALRIVIAElectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub GetJALRIVIAElectDOBListCompletedEventHandler(ByVal sender As Object, ByVal e As GetJALRIVIAElectDOBListCompletedEventArgs)

    ''' <summary>The reply of an asynchronous GetJALRIVIAElectDOBList call.</summary>
    Public Class GetJALRIVIAElectDOBListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub GetJALRIVIAElectSearchCompletedEventHandler(ByVal sender As Object, ByVal e As GetJALRIVIAElectSearchCompletedEventArgs)

    ''' <summary>The reply of an asynchronous GetJALRIVIAElectSearch call.</summary>
    Public Class GetJALRIVIAElectSearchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub GetChatoriumCompletedEventHandler(ByVal sender As Object, ByVal e As GetChatoriumCompletedEventArgs)

    ''' <summary>The reply of an asynchronous GetChatorium call.</summary>
    Public Class GetChatoriumCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub EmgmtReminderCompletedEventHandler(ByVal sender As Object, ByVal e As EmgmtReminderCompletedEventArgs)

    ''' <summary>The reply of an asynchronous EmgmtReminder call.</summary>
    Public Class EmgmtReminderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetITRForm_PdfCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetITRForm_PdfCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetITRForm_Pdf call.</summary>
    Public Class JALRIVIAGetITRForm_PdfCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class

    Public Delegate Sub TANBasedViewChallanCompletedEventHandler(ByVal sender As Object, ByVal e As TANBasedViewChallanCompletedEventArgs)

    ''' <summary>The reply of an asynchronous TANBasedViewChallan call.</summary>
    Public Class TANBasedViewChallanCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetRRNReceiptCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetRRNReceiptCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetRRNReceipt call.</summary>
    Public Class JALRIVIAGetRRNReceiptCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Delegate Sub JALRIVIAGetITR_XMLCompletedEventHandler(ByVal sender As Object, ByVal e As JALRIVIAGetITR_XMLCompletedEventArgs)

    ''' <summary>The reply of an asynchronous JALRIVIAGetITR_XML call.</summary>
    Public Class JALRIVIAGetITR_XMLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        Private ReadOnly results() As Object
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class

End Namespace
