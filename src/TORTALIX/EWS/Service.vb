Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TORTALIX.EWS
    
    ''' <summary>
    ''' Proxy for the service at Url. Each operation has a blocking method plus a Begin/End pair,
    ''' and all three share the SOAP metadata of the blocking method through its name. A blocking
    ''' call holds the calling thread until the response arrives or Timeout expires, so a call made
    ''' on the form's thread freezes the form for that long. XmlInclude of Object() lets a value of
    ''' type Object() stand where the schema expects Object, as inside objParamVal or objParam.
    ''' DesignerCategory("code") stops the IDE from opening this Component-derived class in the
    ''' designer. DebuggerStepThrough makes Step Into pass over these methods.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Object()))>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Every instance starts at the fixed Url below. Assign Url after construction to reach
        ''' another server; each call uses Url as it stands at that moment. The inherited Timeout,
        ''' 100 seconds by default, applies to the blocking calls, so raise it on the instance if a
        ''' call can take longer.
        ''' </summary>
        Public Sub New()
            ' The base constructor runs before Url is assigned, so every inherited setting such as
            ' Timeout and Credentials keeps its default value. Url is the only property this
            ' constructor sets, and a later change affects only calls started after it.
            MyBase.New
            ' Calls go to this address until Url is reassigned on the instance.
            Me.Url = "http://203.0.113.8/FENBEDOR_WS/Service.asmx"
        End Sub
        
        ''' <summary>
        ''' With the wrapped literal style, each parameter name becomes an XML element name in the
        ''' request. Renaming dsSil or dsDurum therefore changes the message the service receives,
        ''' even though every caller still compiles. The same holds for the parameters of every
        ''' operation below. The SOAPAction and both namespaces must also match the service's
        ''' binding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisIrsaliyeGrupSil", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisIrsaliyeGrupSil(ByVal dsSil As DataSet, ByVal dsDurum As DataSet) As String
            ' Invoke finds the SOAP metadata by looking up a method with this exact name on this
            ' class, so the string must equal the method's own name. The array must list the
            ' arguments in declared parameter order, because each value is written under the
            ' element of the parameter in the same position.
            Dim results() As Object = Me.Invoke("SiparisIrsaliyeGrupSil", New Object() {dsSil, dsDurum})
            ' If results(0) is Nothing, CType returns Nothing rather than an empty string. Callers
            ' that call String members on the result need a Nothing check.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The callback runs on a worker thread, not the form's thread, so it must use
        ''' Control.Invoke to update controls. asyncState comes back unchanged as
        ''' IAsyncResult.AsyncState.
        ''' </summary>
        Public Function BeginSiparisIrsaliyeGrupSil(ByVal dsSil As DataSet, ByVal dsDurum As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The arguments go into the array in the same order as in SiparisIrsaliyeGrupSil,
            ' dsSil then dsDurum, and the method returns without waiting for the response. Keep
            ' the returned IAsyncResult for EndSiparisIrsaliyeGrupSil. With callback set to
            ' Nothing, the caller can instead wait on its AsyncWaitHandle or call the End method
            ' directly, which blocks.
            Return Me.BeginInvoke("SiparisIrsaliyeGrupSil", New Object() {dsSil, dsDurum}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' EndInvoke blocks until the response is in and rethrows any SOAP fault or transport error
        ''' from the call. It reads the operation from asyncResult, so the result must come from
        ''' BeginSiparisIrsaliyeGrupSil. Every End method below follows the same rule for its own
        ''' Begin method.
        ''' </summary>
        Public Function EndSiparisIrsaliyeGrupSil(ByVal asyncResult As System.IAsyncResult) As String
            ' If the response has not arrived yet, this line waits for it. Called from inside the
            ' callback it returns at once, because the callback fires only after the call has
            ' completed.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Index 0 is the value of the SiparisIrsaliyeGrupSilResult element in the response,
            ' converted as in the blocking method, so a missing value arrives as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends dsSil and dsDurum as two elements inside a SiparisIrsaliyeSil_1 wrapper and
        ''' returns the String the service puts in its result element. The _1 suffix is part of the
        ''' operation name in both the SOAPAction and the wrapper, so dropping it would call
        ''' SiparisIrsaliyeSil, whose parameters are different.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisIrsaliyeSil_1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisIrsaliyeSil_1(ByVal dsSil As DataSet, ByVal dsDurum As DataSet) As String
            ' Same parameters as SiparisIrsaliyeGrupSil; only the operation name differs.
            Dim results() As Object = Me.Invoke("SiparisIrsaliyeSil_1", New Object() {dsSil, dsDurum})
            ' The operation has no ByRef parameters, so the results array carries a single value
            ' and index 0 is the String answer.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Returns as soon as the request is started. The IAsyncResult it gives back identifies
        ''' this call and is what EndSiparisIrsaliyeSil_1 needs.
        ''' </summary>
        Public Function BeginSiparisIrsaliyeSil_1(ByVal dsSil As DataSet, ByVal dsDurum As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The array matches the blocking call element for element; changing the order here but
            ' not there would make the two paths send different requests.
            Return Me.BeginInvoke("SiparisIrsaliyeSil_1", New Object() {dsSil, dsDurum}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Pairs with BeginSiparisIrsaliyeSil_1 and gives the same String the blocking
        ''' SiparisIrsaliyeSil_1 would return for the same arguments.
        ''' </summary>
        Public Function EndSiparisIrsaliyeSil_1(ByVal asyncResult As System.IAsyncResult) As String
            ' Waits here if the call is still running.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A result element absent from the response leaves Nothing in results(0), and CType
            ' passes it through unchanged.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends three DataSets, dsDepo, dsHar and dsDurum, in that order and returns the service's
        ''' String answer. SiparisIrsaliyeKaydet_PL takes the same three DataSets in the same order,
        ''' so the operation name is all that tells the two requests apart.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisIrsaliyeKaydet_4", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisIrsaliyeKaydet_4(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsDurum As DataSet) As String
            ' Each DataSet is written with its schema and a diffgram that carries every row's
            ' state. Calling AcceptChanges before the call therefore changes what is sent:
            ' modified rows go as unchanged, and deleted rows drop out entirely.
            Dim results() As Object = Me.Invoke("SiparisIrsaliyeKaydet_4", New Object() {dsDepo, dsHar, dsDurum})
            ' The String is read from the SiparisIrsaliyeKaydet_4Result element. When the service
            ' sends no value, the caller gets Nothing and not an empty string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Builds the same three-element array and starts the call without waiting. The array holds
        ''' references to the caller's DataSets, not copies, so leave them untouched until
        ''' EndSiparisIrsaliyeKaydet_4 has returned.
        ''' </summary>
        Public Function BeginSiparisIrsaliyeKaydet_4(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsDurum As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Order must stay dsDepo, dsHar, dsDurum to match the blocking method.
            Return Me.BeginInvoke("SiparisIrsaliyeKaydet_4", New Object() {dsDepo, dsHar, dsDurum}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSiparisIrsaliyeKaydet_4 and returns its String,
        ''' blocking if the response is still on its way.
        ''' </summary>
        Public Function EndSiparisIrsaliyeKaydet_4(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same Nothing handling as the blocking method.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends the same three DataSets as SiparisIrsaliyeKaydet_4, in the order dsDepo, dsHar,
        ''' dsDurum, under the operation name SiparisIrsaliyeKaydet_PL, and returns the service's
        ''' String answer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisIrsaliyeKaydet_PL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisIrsaliyeKaydet_PL(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsDurum As DataSet) As String
            ' Each entry becomes one child element of the request wrapper, named after the
            ' parameter in the same position: index 0 is dsDepo, 1 is dsHar and 2 is dsDurum.
            Dim results() As Object = Me.Invoke("SiparisIrsaliyeKaydet_PL", New Object() {dsDepo, dsHar, dsDurum})
            ' Index 0 holds the SiparisIrsaliyeKaydet_PLResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Uses the same array layout as the blocking call. The callback, if given, receives the
        ''' IAsyncResult that EndSiparisIrsaliyeKaydet_PL needs.
        ''' </summary>
        Public Function BeginSiparisIrsaliyeKaydet_PL(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsDurum As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SiparisIrsaliyeKaydet_PL", New Object() {dsDepo, dsHar, dsDurum}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until the _PL call has finished and returns its String.
        ''' </summary>
        Public Function EndSiparisIrsaliyeKaydet_PL(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A Nothing result stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Calls an operation that takes no arguments and returns a String. The request body is
        ''' just an empty DagitimDB wrapper element in the tempuri.org namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DagitimDB", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DagitimDB() As String
            ' An operation without parameters still needs a non-null array. New Object(-1) {} has
            ' upper bound -1, which means zero elements.
            Dim results() As Object = Me.Invoke("DagitimDB", New Object(-1) {})
            ' results(0) is the DagitimDBResult value, or Nothing if the service leaves it out.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' With no operation arguments, the Begin method takes only the callback and the state
        ''' object.
        ''' </summary>
        Public Function BeginDagitimDB(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The empty array mirrors the blocking call, so both paths send the same empty
            ' wrapper.
            Return Me.BeginInvoke("DagitimDB", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the String of a call begun with BeginDagitimDB.
        ''' </summary>
        Public Function EndDagitimDB(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Converted as in DagitimDB.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends one String, strDb, and returns the service's String answer. This is the
        ''' single-argument counterpart of DagitimSiparisPlasiyerMail, which adds strSatici after
        ''' strDb.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DagitimSiparisYetkiliMail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DagitimSiparisYetkiliMail(ByVal strDb As String) As String
            ' The only argument is strDb. DagitimSiparisPlasiyerMail sends strDb first as well.
            Dim results() As Object = Me.Invoke("DagitimSiparisYetkiliMail", New Object() {strDb})
            ' The answer is whatever text the service wrote in DagitimSiparisYetkiliMailResult.
            ' The proxy does not inspect it.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' strDb is the only element in the array. The call runs without blocking and finishes
        ''' through EndDagitimSiparisYetkiliMail.
        ''' </summary>
        Public Function BeginDagitimSiparisYetkiliMail(ByVal strDb As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DagitimSiparisYetkiliMail", New Object() {strDb}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes the call and returns its String, waiting if needed.
        ''' </summary>
        Public Function EndDagitimSiparisYetkiliMail(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through unchanged.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends strDb and strSatici and returns a String. strDb goes under the element strDb and
        ''' strSatici under strSatici, matched by array position.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DagitimSiparisPlasiyerMail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DagitimSiparisPlasiyerMail(ByVal strDb As String, ByVal strSatici As String) As String
            ' strDb precedes strSatici, and both are Strings, so a swap still serializes.
            Dim results() As Object = Me.Invoke("DagitimSiparisPlasiyerMail", New Object() {strDb, strSatici})
            ' Index 0 is the only result, since neither parameter is ByRef.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Same two-element array as the blocking call. The IAsyncResult returned must be passed to
        ''' EndDagitimSiparisPlasiyerMail.
        ''' </summary>
        Public Function BeginDagitimSiparisPlasiyerMail(ByVal strDb As String, ByVal strSatici As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Keep strDb at index 0 and strSatici at index 1.
            Return Me.BeginInvoke("DagitimSiparisPlasiyerMail", New Object() {strDb, strSatici}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the String of a call begun with BeginDagitimSiparisPlasiyerMail.
        ''' </summary>
        Public Function EndDagitimSiparisPlasiyerMail(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing result arrives as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends the three DataSets of SiparisIrsaliyeKaydet_4 followed by strMusteri and
        ''' strSatici, five elements in all, and returns a String. The DataSets keep indexes 0 to 2,
        ''' so the two Strings sit at indexes 3 and 4.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisIrsaliyeKaydet_5", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisIrsaliyeKaydet_5(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsDurum As DataSet, ByVal strMusteri As String, ByVal strSatici As String) As String
            ' strMusteri and strSatici are both Strings in adjacent positions, so a swap goes
            ' unnoticed until the service acts on it.
            Dim results() As Object = Me.Invoke("SiparisIrsaliyeKaydet_5", New Object() {dsDepo, dsHar, dsDurum, strMusteri, strSatici})
            ' Index 0 is the SiparisIrsaliyeKaydet_5Result value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Five operation arguments come before callback and asyncState, in the same order as the
        ''' blocking method.
        ''' </summary>
        Public Function BeginSiparisIrsaliyeKaydet_5(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsDurum As DataSet, ByVal strMusteri As String, ByVal strSatici As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The array holds the caller's DataSets by reference until the call ends.
            Return Me.BeginInvoke("SiparisIrsaliyeKaydet_5", New Object() {dsDepo, dsHar, dsDurum, strMusteri, strSatici}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSiparisIrsaliyeKaydet_5 and returns its String.
        ''' </summary>
        Public Function EndSiparisIrsaliyeKaydet_5(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends strEvrakSeri, intEvrakNo, bytCins and bytTip and returns a String. The two Bytes
        ''' are written as xs:unsignedByte text, so bytCins = 7 goes out as the digits 7.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PazarlamaSiparisKaydet", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PazarlamaSiparisKaydet(ByVal strEvrakSeri As String, ByVal intEvrakNo As Integer, ByVal bytCins As Byte, ByVal bytTip As Byte) As String
            ' bytCins and bytTip are Bytes, so the service receives values in the range 0 to 255.
            ' Under Option Strict Off, an Integer argument above 255 is narrowed at the call site
            ' and throws OverflowException before anything is sent.
            Dim results() As Object = Me.Invoke("PazarlamaSiparisKaydet", New Object() {strEvrakSeri, intEvrakNo, bytCins, bytTip})
            ' The answer is read from SiparisIrsaliyeKaydet... no, from
            ' PazarlamaSiparisKaydetResult, and a missing value gives Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Takes Byte parameters like the blocking method, so a value outside 0 to 255 cannot reach
        ''' the array.
        ''' </summary>
        Public Function BeginPazarlamaSiparisKaydet(ByVal strEvrakSeri As String, ByVal intEvrakNo As Integer, ByVal bytCins As Byte, ByVal bytTip As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Element order is strEvrakSeri, intEvrakNo, bytCins, bytTip, as in
            ' PazarlamaSiparisKaydet.
            Return Me.BeginInvoke("PazarlamaSiparisKaydet", New Object() {strEvrakSeri, intEvrakNo, bytCins, bytTip}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes the call and returns its String.
        ''' </summary>
        Public Function EndPazarlamaSiparisKaydet(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same conversion as the blocking method.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends four DataSets, dsDepo, dsHar, dsSipRec and dsDurum, and returns a String.
        ''' SiparisIrsaliyeKaydet_3 sends the first three of these without dsDurum.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisIrsaliyeKaydet_2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisIrsaliyeKaydet_2(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsSipRec As DataSet, ByVal dsDurum As DataSet) As String
            ' dsSipRec comes before dsDurum. Both are DataSets, so swapping them compiles and
            ' serializes without error.
            Dim results() As Object = Me.Invoke("SiparisIrsaliyeKaydet_2", New Object() {dsDepo, dsHar, dsSipRec, dsDurum})
            ' Index 0 is the SiparisIrsaliyeKaydet_2Result value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Four DataSets precede the callback, in the blocking method's order.
        ''' </summary>
        Public Function BeginSiparisIrsaliyeKaydet_2(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsSipRec As DataSet, ByVal dsDurum As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The array references the caller's DataSets; do not change them before the End call
            ' returns.
            Return Me.BeginInvoke("SiparisIrsaliyeKaydet_2", New Object() {dsDepo, dsHar, dsSipRec, dsDurum}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSiparisIrsaliyeKaydet_2.
        ''' </summary>
        Public Function EndSiparisIrsaliyeKaydet_2(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends the same four DataSets as SiparisIrsaliyeKaydet_2 under the operation name
        ''' SiparisIrsaliyeSilSatirBazinda and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisIrsaliyeSilSatirBazinda", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisIrsaliyeSilSatirBazinda(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsSipRec As DataSet, ByVal dsDurum As DataSet) As String
            ' Same parameters and order as SiparisIrsaliyeKaydet_2. Only the operation name
            ' decides which one the service runs.
            Dim results() As Object = Me.Invoke("SiparisIrsaliyeSilSatirBazinda", New Object() {dsDepo, dsHar, dsSipRec, dsDurum})
            ' The String comes from SiparisIrsaliyeSilSatirBazindaResult.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Same parameter list as the blocking method plus callback and asyncState.
        ''' </summary>
        Public Function BeginSiparisIrsaliyeSilSatirBazinda(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsSipRec As DataSet, ByVal dsDurum As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' dsDepo, dsHar, dsSipRec, dsDurum, in that order.
            Return Me.BeginInvoke("SiparisIrsaliyeSilSatirBazinda", New Object() {dsDepo, dsHar, dsSipRec, dsDurum}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the String of a call begun with BeginSiparisIrsaliyeSilSatirBazinda.
        ''' </summary>
        Public Function EndSiparisIrsaliyeSilSatirBazinda(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends dsHar then dsSip and returns a String. IrsaliyeKaydet sends the same two DataSets
        ''' in the same order with blnSil added after them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisIrsaliyeSil", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisIrsaliyeSil(ByVal dsHar As DataSet, ByVal dsSip As DataSet) As String
            ' The DataSets here are dsHar and dsSip, not the dsSil and dsDurum pair used by
            ' SiparisIrsaliyeSil_1 and SiparisIrsaliyeGrupSil.
            Dim results() As Object = Me.Invoke("SiparisIrsaliyeSil", New Object() {dsHar, dsSip})
            ' Index 0 is the SiparisIrsaliyeSilResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Two DataSets, then callback and state.
        ''' </summary>
        Public Function BeginSiparisIrsaliyeSil(ByVal dsHar As DataSet, ByVal dsSip As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Keep dsHar at index 0 and dsSip at index 1.
            Return Me.BeginInvoke("SiparisIrsaliyeSil", New Object() {dsHar, dsSip}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSiparisIrsaliyeSil.
        ''' </summary>
        Public Function EndSiparisIrsaliyeSil(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Converted as in the blocking method.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends two DataSets and a Boolean and returns a String. blnSil is written as the text
        ''' true or false.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IrsaliyeKaydet", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IrsaliyeKaydet(ByVal dsHar As DataSet, ByVal dsSip As DataSet, ByVal blnSil As Boolean) As String
            ' blnSil is sent as given and not returned. Unlike blnTeslimatYok in
            ' SiparisEkleGuncelle, it is input only.
            Dim results() As Object = Me.Invoke("IrsaliyeKaydet", New Object() {dsHar, dsSip, blnSil})
            ' The String comes from the IrsaliyeKaydetResult element.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' blnSil is ByVal here as in the blocking method, so nothing flows back through it.
        ''' </summary>
        Public Function BeginIrsaliyeKaydet(ByVal dsHar As DataSet, ByVal dsSip As DataSet, ByVal blnSil As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Three elements: dsHar, dsSip, blnSil.
            Return Me.BeginInvoke("IrsaliyeKaydet", New Object() {dsHar, dsSip, blnSil}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginIrsaliyeKaydet and returns its String.
        ''' </summary>
        Public Function EndIrsaliyeKaydet(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends two DataSets, then strSipSeri, intSipNo and intUserNo, and returns a String. The
        ''' two Integers are written as xs:int text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IrsaliyeSiparisGuncelle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IrsaliyeSiparisGuncelle(ByVal dsIrsMiktar As DataSet, ByVal dsDepo As DataSet, ByVal strSipSeri As String, ByVal intSipNo As Integer, ByVal intUserNo As Integer) As String
            ' intSipNo and intUserNo are both Integers, so their order in this array is not
            ' checked by type.
            Dim results() As Object = Me.Invoke("IrsaliyeSiparisGuncelle", New Object() {dsIrsMiktar, dsDepo, strSipSeri, intSipNo, intUserNo})
            ' Index 0 is the IrsaliyeSiparisGuncelleResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Five operation arguments in the blocking method's order, then callback and state.
        ''' </summary>
        Public Function BeginIrsaliyeSiparisGuncelle(ByVal dsIrsMiktar As DataSet, ByVal dsDepo As DataSet, ByVal strSipSeri As String, ByVal intSipNo As Integer, ByVal intUserNo As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' dsIrsMiktar, dsDepo, strSipSeri, intSipNo, intUserNo.
            Return Me.BeginInvoke("IrsaliyeSiparisGuncelle", New Object() {dsIrsMiktar, dsDepo, strSipSeri, intSipNo, intUserNo}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes the call and returns its String.
        ''' </summary>
        Public Function EndIrsaliyeSiparisGuncelle(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing result is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends the Strings strSp and strParamList and the Object array objParamVal, and returns a
        ''' DataSet read from the response. Each array element is written with an xsi:type attribute
        ''' naming its type, so an Integer 5 goes out as an element typed xsd:int with text 5, and
        ''' the service learns each value's type from that attribute.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Kayit_EkleGuncelleSil", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Kayit_EkleGuncelleSil(ByVal strSp As String, ByVal strParamList As String, ByVal objParamVal() As Object) As DataSet
            ' strParamList and objParamVal are sent as given, and nothing here checks that they
            ' agree. Each element of objParamVal must be a type the XML serializer can write under
            ' Object, such as strings, numbers, dates or a nested Object(). Any other type makes
            ' Invoke throw while writing the request.
            Dim results() As Object = Me.Invoke("Kayit_EkleGuncelleSil", New Object() {strSp, strParamList, objParamVal})
            ' A Nothing in results(0) passes through as Nothing, so check the returned DataSet
            ' before reading its tables.
            Return CType(results(0),DataSet)
        End Function
        
        ''' <summary>
        ''' Same three arguments as Kayit_EkleGuncelleSil. The array objParamVal is held by
        ''' reference until the call ends, so its elements should not change in the meantime.
        ''' </summary>
        Public Function BeginKayit_EkleGuncelleSil(ByVal strSp As String, ByVal strParamList As String, ByVal objParamVal() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' strSp, strParamList, objParamVal, in that order.
            Return Me.BeginInvoke("Kayit_EkleGuncelleSil", New Object() {strSp, strParamList, objParamVal}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the DataSet of a call begun with BeginKayit_EkleGuncelleSil. The DataSet is
        ''' built fresh from the response and is not an object the caller passed in.
        ''' </summary>
        Public Function EndKayit_EkleGuncelleSil(ByVal asyncResult As System.IAsyncResult) As DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A Nothing result stays Nothing, as in the blocking method.
            Return CType(results(0),DataSet)
        End Function
        
        ''' <summary>
        ''' Sends strFrom, the recipient array strTo, strSubject, strMessage and fileList, and
        ''' returns a Boolean. Each String array is written as a wrapper element holding one string
        ''' child per entry, so strTo with two addresses becomes one strTo element with two string
        ''' children.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MailGonder", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MailGonder(ByVal strFrom As String, ByVal strTo() As String, ByVal strSubject As String, ByVal strMessage As String, ByVal fileList() As String) As Boolean
            ' strTo is an array here, but a single String in MailGonder_2 and MailGonder_3.
            ' MailGonder and MailGonder_2 return Boolean, while MailGonder_3 returns a String, so
            ' switching between them changes both the recipient argument and the result type.
            Dim results() As Object = Me.Invoke("MailGonder", New Object() {strFrom, strTo, strSubject, strMessage, fileList})
            ' If results(0) were Nothing, CType would give False, which cannot be told apart from
            ' a False answer.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Same five arguments as MailGonder, with strTo still an array.
        ''' </summary>
        Public Function BeginMailGonder(ByVal strFrom As String, ByVal strTo() As String, ByVal strSubject As String, ByVal strMessage As String, ByVal fileList() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The array order is strFrom, strTo, strSubject, strMessage, fileList.
            Return Me.BeginInvoke("MailGonder", New Object() {strFrom, strTo, strSubject, strMessage, fileList}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginMailGonder and returns its Boolean.
        ''' </summary>
        Public Function EndMailGonder(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' As in MailGonder, a Nothing result converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Sends strFrom, a single strTo String, strSubject, strMessage and the fileList array, and
        ''' returns a String read from MailGonder_3Result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MailGonder_3", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MailGonder_3(ByVal strFrom As String, ByVal strTo As String, ByVal strSubject As String, ByVal strMessage As String, ByVal fileList() As String) As String
            ' Same arguments as MailGonder_2, but the answer is a String rather than a Boolean.
            Dim results() As Object = Me.Invoke("MailGonder_3", New Object() {strFrom, strTo, strSubject, strMessage, fileList})
            ' A missing value gives Nothing here, not False as in MailGonder_2.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Same arguments as MailGonder_3; strTo is a single String.
        ''' </summary>
        Public Function BeginMailGonder_3(ByVal strFrom As String, ByVal strTo As String, ByVal strSubject As String, ByVal strMessage As String, ByVal fileList() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Element order matches the blocking method.
            Return Me.BeginInvoke("MailGonder_3", New Object() {strFrom, strTo, strSubject, strMessage, fileList}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the String of a call begun with BeginMailGonder_3.
        ''' </summary>
        Public Function EndMailGonder_3(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends strFrom, a single strTo String, strSubject, strMessage and fileList, and returns a
        ''' Boolean read from MailGonder_2Result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MailGonder_2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MailGonder_2(ByVal strFrom As String, ByVal strTo As String, ByVal strSubject As String, ByVal strMessage As String, ByVal fileList() As String) As Boolean
            ' fileList is written as a wrapper with one string child per entry, as in MailGonder.
            Dim results() As Object = Me.Invoke("MailGonder_2", New Object() {strFrom, strTo, strSubject, strMessage, fileList})
            ' As with MailGonder, a Nothing result would read as False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Same arguments as MailGonder_2.
        ''' </summary>
        Public Function BeginMailGonder_2(ByVal strFrom As String, ByVal strTo As String, ByVal strSubject As String, ByVal strMessage As String, ByVal fileList() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Order must match the blocking call for the elements to line up.
            Return Me.BeginInvoke("MailGonder_2", New Object() {strFrom, strTo, strSubject, strMessage, fileList}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginMailGonder_2.
        ''' </summary>
        Public Function EndMailGonder_2(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing converts to False here as well.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Sends strIP, strIsemri and four Integers and returns a String. All six values are
        ''' written as element text under their parameter names.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PLCVeriYaz", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PLCVeriYaz(ByVal strIP As String, ByVal strIsemri As String, ByVal intUrunKodu As Integer, ByVal intRenkKodu As Integer, ByVal intPer1 As Integer, ByVal intPer2 As Integer) As String
            ' intUrunKodu, intRenkKodu, intPer1 and intPer2 are adjacent Integers, so their order
            ' in the array is the only thing that tells them apart.
            Dim results() As Object = Me.Invoke("PLCVeriYaz", New Object() {strIP, strIsemri, intUrunKodu, intRenkKodu, intPer1, intPer2})
            ' Index 0 is the PLCVeriYazResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Six operation arguments, then callback and state.
        ''' </summary>
        Public Function BeginPLCVeriYaz(ByVal strIP As String, ByVal strIsemri As String, ByVal intUrunKodu As Integer, ByVal intRenkKodu As Integer, ByVal intPer1 As Integer, ByVal intPer2 As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Keep the four Integers in the order intUrunKodu, intRenkKodu, intPer1, intPer2.
            Return Me.BeginInvoke("PLCVeriYaz", New Object() {strIP, strIsemri, intUrunKodu, intRenkKodu, intPer1, intPer2}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginPLCVeriYaz and returns its String.
        ''' </summary>
        Public Function EndPLCVeriYaz(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Calls an operation with no arguments and returns the String the service puts in
        ''' IniFileOkuResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IniFileOku", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IniFileOku() As String
            ' The empty array produces an empty IniFileOku wrapper in the request.
            Dim results() As Object = Me.Invoke("IniFileOku", New Object(-1) {})
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Takes only callback and state, since the operation has no arguments.
        ''' </summary>
        Public Function BeginIniFileOku(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same empty array as the blocking call.
            Return Me.BeginInvoke("IniFileOku", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginIniFileOku.
        ''' </summary>
        Public Function EndIniFileOku(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same conversion as IniFileOku.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends name, platform and arch as Strings and maj, min and bld as Integers, and returns
        ''' an UpdateInfo object that the XML serializer builds from the GetUpdateInfoResult
        ''' element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUpdateInfo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUpdateInfo(ByVal name As String, ByVal platform As String, ByVal arch As String, ByVal maj As Integer, ByVal min As Integer, ByVal bld As Integer) As UpdateInfo
            ' The six arguments are positional. name, platform and arch are adjacent Strings, and
            ' maj, min and bld are adjacent Integers, so swaps within either group compile and
            ' serialize.
            Dim results() As Object = Me.Invoke("GetUpdateInfo", New Object() {name, platform, arch, maj, min, bld})
            ' results(0) is the UpdateInfo read from the response. If it is Nothing, Nothing is
            ' returned.
            Return CType(results(0),UpdateInfo)
        End Function
        
        ''' <summary>
        ''' Six operation arguments in the blocking method's order, then callback and state.
        ''' </summary>
        Public Function BeginGetUpdateInfo(ByVal name As String, ByVal platform As String, ByVal arch As String, ByVal maj As Integer, ByVal min As Integer, ByVal bld As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' name, platform, arch, maj, min, bld.
            Return Me.BeginInvoke("GetUpdateInfo", New Object() {name, platform, arch, maj, min, bld}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginGetUpdateInfo and returns the UpdateInfo read from the
        ''' response.
        ''' </summary>
        Public Function EndGetUpdateInfo(ByVal asyncResult As System.IAsyncResult) As UpdateInfo
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' CType fails with InvalidCastException if results(0) is not an UpdateInfo, and
            ' returns Nothing if it is Nothing.
            Return CType(results(0),UpdateInfo)
        End Function
        
        ''' <summary>
        ''' Calls an operation with no arguments and returns the String in GetUpdateUrlResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUpdateUrl", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUpdateUrl() As String
            ' Empty argument array, so the request carries only the GetUpdateUrl wrapper.
            Dim results() As Object = Me.Invoke("GetUpdateUrl", New Object(-1) {})
            ' Nothing if the service sends no value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Only callback and state are needed.
        ''' </summary>
        Public Function BeginGetUpdateUrl(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same empty array as the blocking call.
            Return Me.BeginInvoke("GetUpdateUrl", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginGetUpdateUrl.
        ''' </summary>
        Public Function EndGetUpdateUrl(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Converted as in GetUpdateUrl.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Calls an operation with no arguments and returns the String in SatisRaporUrlResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SatisRaporUrl", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SatisRaporUrl() As String
            ' An empty array yields an empty SatisRaporUrl wrapper.
            Dim results() As Object = Me.Invoke("SatisRaporUrl", New Object(-1) {})
            ' A missing value comes back as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Takes only callback and state.
        ''' </summary>
        Public Function BeginSatisRaporUrl(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same empty array as SatisRaporUrl.
            Return Me.BeginInvoke("SatisRaporUrl", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSatisRaporUrl.
        ''' </summary>
        Public Function EndSatisRaporUrl(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Calls an operation with no arguments and returns a Date parsed from the xs:dateTime text
        ''' of ServerSaatiResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ServerSaati", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ServerSaati() As Date
            ' Nothing is sent, so the request is an empty ServerSaati wrapper.
            Dim results() As Object = Me.Invoke("ServerSaati", New Object(-1) {})
            ' If results(0) were Nothing, CType would give Date's default value instead of
            ' throwing. A missing value would then read as midnight on 1 January of year 1.
            Return CType(results(0),Date)
        End Function
        
        ''' <summary>
        ''' Takes only callback and state.
        ''' </summary>
        Public Function BeginServerSaati(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same empty array as ServerSaati.
            Return Me.BeginInvoke("ServerSaati", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginServerSaati and returns its Date.
        ''' </summary>
        Public Function EndServerSaati(ByVal asyncResult As System.IAsyncResult) As Date
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing converts to Date's default value, as in the blocking method.
            Return CType(results(0),Date)
        End Function
        
        ''' <summary>
        ''' Calls an operation with no arguments and returns a Date parsed from SayimTarihiResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SayimTarihi", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SayimTarihi() As Date
            ' The request is an empty SayimTarihi wrapper.
            Dim results() As Object = Me.Invoke("SayimTarihi", New Object(-1) {})
            ' The same conversion applies: Nothing becomes Date's default value rather than an
            ' error.
            Return CType(results(0),Date)
        End Function
        
        ''' <summary>
        ''' Only callback and state are needed.
        ''' </summary>
        Public Function BeginSayimTarihi(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same empty array as SayimTarihi.
            Return Me.BeginInvoke("SayimTarihi", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSayimTarihi.
        ''' </summary>
        Public Function EndSayimTarihi(ByVal asyncResult As System.IAsyncResult) As Date
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Converted to Date as in the blocking method.
            Return CType(results(0),Date)
        End Function
        
        ''' <summary>
        ''' Sends a single String, Content, and returns a String read from UploadFileESResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadFileES", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFileES(ByVal Content As String) As String
            ' Content travels as element text, not as base64 bytes like UploadFile, so binary data
            ' must be turned into text by the caller.
            Dim results() As Object = Me.Invoke("UploadFileES", New Object() {Content})
            ' A missing value gives Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Content is the only operation argument.
        ''' </summary>
        Public Function BeginUploadFileES(ByVal Content As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The one-element array matches the blocking call.
            Return Me.BeginInvoke("UploadFileES", New Object() {Content}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginUploadFileES.
        ''' </summary>
        Public Function EndUploadFileES(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends VirtualPath, Name and the byte array Content, and returns a String. The
        ''' base64Binary attribute on Content makes the serializer write the bytes as one base64
        ''' text element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFile(ByVal VirtualPath As String, ByVal Name As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Content() As Byte) As String
            ' Content is sent base64-encoded in the SOAP body, about a third larger than the raw
            ' bytes. For example, a 3,000,000-byte file becomes 4,000,000 characters, and the
            ' whole file sits in memory during the call.
            Dim results() As Object = Me.Invoke("UploadFile", New Object() {VirtualPath, Name, Content})
            ' Index 0 is the UploadFileResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The array holds a reference to the caller's Content bytes, so the buffer should stay
        ''' unchanged until EndUploadFile returns.
        ''' </summary>
        Public Function BeginUploadFile(ByVal VirtualPath As String, ByVal Name As String, ByVal Content() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' No base64Binary attribute is needed here, because BeginInvoke uses the metadata of
            ' UploadFile found by name.
            Return Me.BeginInvoke("UploadFile", New Object() {VirtualPath, Name, Content}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginUploadFile and returns its String.
        ''' </summary>
        Public Function EndUploadFile(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends Name and the byte array Content and returns a String. Unlike UploadFile there is
        ''' no VirtualPath element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadFileMagaza", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFileMagaza(ByVal Name As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Content() As Byte) As String
            ' Content goes base64-encoded, as in UploadFile, so the same size growth applies.
            Dim results() As Object = Me.Invoke("UploadFileMagaza", New Object() {Name, Content})
            ' Index 0 is the UploadFileMagazaResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Name and Content, then callback and state.
        ''' </summary>
        Public Function BeginUploadFileMagaza(ByVal Name As String, ByVal Content() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The Content bytes are held by reference until the call ends.
            Return Me.BeginInvoke("UploadFileMagaza", New Object() {Name, Content}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginUploadFileMagaza.
        ''' </summary>
        Public Function EndUploadFileMagaza(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends Folder, Name and the byte array Content and returns a String. Content is written
        ''' as base64 as in UploadFile.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadFolderFileMagaza", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFolderFileMagaza(ByVal Folder As String, ByVal Name As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Content() As Byte) As String
            ' Folder is a separate element from Name. Only UploadFile and this operation send a
            ' location in addition to the file name.
            Dim results() As Object = Me.Invoke("UploadFolderFileMagaza", New Object() {Folder, Name, Content})
            ' Index 0 is the UploadFolderFileMagazaResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Folder, Name and Content in the blocking method's order.
        ''' </summary>
        Public Function BeginUploadFolderFileMagaza(ByVal Folder As String, ByVal Name As String, ByVal Content() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The array order Folder, Name, Content must match the blocking call.
            Return Me.BeginInvoke("UploadFolderFileMagaza", New Object() {Folder, Name, Content}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginUploadFolderFileMagaza.
        ''' </summary>
        Public Function EndUploadFolderFileMagaza(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Calls an operation with no arguments and returns the String in DenemeRaporResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DenemeRapor", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DenemeRapor() As String
            ' The request is an empty DenemeRapor wrapper.
            Dim results() As Object = Me.Invoke("DenemeRapor", New Object(-1) {})
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Only callback and state are needed.
        ''' </summary>
        Public Function BeginDenemeRapor(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same empty array as DenemeRapor.
            Return Me.BeginInvoke("DenemeRapor", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginDenemeRapor.
        ''' </summary>
        Public Function EndDenemeRapor(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Converted as in the blocking method.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends strIP, two Integers, strStokKodu and four more Integers, eight values in all, and
        ''' returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PLCENJVeriYaz", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PLCENJVeriYaz(ByVal strIP As String, ByVal intMakine As Integer, ByVal intDurumAdres As Integer, ByVal strStokKodu As String, ByVal intPer1 As Integer, ByVal intPer2 As Integer, ByVal intTopGoz As Integer, ByVal intCalGoz As Integer) As String
            ' Six of the eight arguments are Integers and four of them follow strStokKodu, so a
            ' reordering compiles and sends without error.
            Dim results() As Object = Me.Invoke("PLCENJVeriYaz", New Object() {strIP, intMakine, intDurumAdres, strStokKodu, intPer1, intPer2, intTopGoz, intCalGoz})
            ' Index 0 is the PLCENJVeriYazResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Eight operation arguments in the blocking method's order, then callback and state.
        ''' </summary>
        Public Function BeginPLCENJVeriYaz(ByVal strIP As String, ByVal intMakine As Integer, ByVal intDurumAdres As Integer, ByVal strStokKodu As String, ByVal intPer1 As Integer, ByVal intPer2 As Integer, ByVal intTopGoz As Integer, ByVal intCalGoz As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' strIP, intMakine, intDurumAdres, strStokKodu, intPer1, intPer2, intTopGoz,
            ' intCalGoz.
            Return Me.BeginInvoke("PLCENJVeriYaz", New Object() {strIP, intMakine, intDurumAdres, strStokKodu, intPer1, intPer2, intTopGoz, intCalGoz}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginPLCENJVeriYaz.
        ''' </summary>
        Public Function EndPLCENJVeriYaz(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Calls an operation with no arguments and returns the String in PrintFileResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PrintFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PrintFile() As String
            ' An empty array gives an empty PrintFile wrapper.
            Dim results() As Object = Me.Invoke("PrintFile", New Object(-1) {})
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Takes only callback and state.
        ''' </summary>
        Public Function BeginPrintFile(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same empty array as PrintFile.
            Return Me.BeginInvoke("PrintFile", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginPrintFile.
        ''' </summary>
        Public Function EndPrintFile(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends strReportName, strParamList, CURRENT_PRINTER, intCopy and the Object array
        ''' objParam, and returns nothing. objParam entries carry xsi:type attributes as described
        ''' for objParamVal in Kayit_EkleGuncelleSil.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RaporCrystal", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub RaporCrystal(ByVal strReportName As String, ByVal strParamList As String, ByVal CURRENT_PRINTER As String, ByVal intCopy As Integer, ByVal objParam() As Object)
            ' The result array from Invoke is discarded because the operation returns nothing, so
            ' failure shows only as an exception. RaporCrystal_2 takes the same arguments and
            ' returns a String.
            Me.Invoke("RaporCrystal", New Object() {strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam})
        End Sub
        
        ''' <summary>
        ''' Same five arguments as RaporCrystal; the IAsyncResult must go to EndRaporCrystal.
        ''' </summary>
        Public Function BeginRaporCrystal(ByVal strReportName As String, ByVal strParamList As String, ByVal CURRENT_PRINTER As String, ByVal intCopy As Integer, ByVal objParam() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The array order matches the blocking call.
            Return Me.BeginInvoke("RaporCrystal", New Object() {strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns nothing because the operation has no result.
        ''' </summary>
        Public Sub EndRaporCrystal(ByVal asyncResult As System.IAsyncResult)
            ' This must still be called after BeginRaporCrystal. The operation returns nothing, so
            ' EndInvoke rethrowing a fault is the only sign that the report failed.
            Me.EndInvoke(asyncResult)
        End Sub
        
        ''' <summary>
        ''' Sends strSp, strParamList and objParamVal and returns a String read from
        ''' Kayit_EkleGuncelleSil1Result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Kayit_EkleGuncelleSil1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Kayit_EkleGuncelleSil1(ByVal strSp As String, ByVal strParamList As String, ByVal objParamVal() As Object) As String
            ' objParamVal entries are written with xsi:type attributes, so each must be a type the
            ' serializer can name under Object.
            Dim results() As Object = Me.Invoke("Kayit_EkleGuncelleSil1", New Object() {strSp, strParamList, objParamVal})
            ' Same arguments as Kayit_EkleGuncelleSil, but the result is a String instead of a
            ' DataSet.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Same three arguments as the blocking method.
        ''' </summary>
        Public Function BeginKayit_EkleGuncelleSil1(ByVal strSp As String, ByVal strParamList As String, ByVal objParamVal() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' strSp, strParamList, objParamVal, in that order.
            Return Me.BeginInvoke("Kayit_EkleGuncelleSil1", New Object() {strSp, strParamList, objParamVal}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginKayit_EkleGuncelleSil1 and returns its String.
        ''' </summary>
        Public Function EndKayit_EkleGuncelleSil1(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends the five RaporCrystal arguments and returns a String read from
        ''' RaporCrystal_2Result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RaporCrystal_2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RaporCrystal_2(ByVal strReportName As String, ByVal strParamList As String, ByVal CURRENT_PRINTER As String, ByVal intCopy As Integer, ByVal objParam() As Object) As String
            ' The array is element for element the one RaporCrystal sends.
            Dim results() As Object = Me.Invoke("RaporCrystal_2", New Object() {strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam})
            ' Same arguments as RaporCrystal, but this variant returns a String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Same five arguments, then callback and state.
        ''' </summary>
        Public Function BeginRaporCrystal_2(ByVal strReportName As String, ByVal strParamList As String, ByVal CURRENT_PRINTER As String, ByVal intCopy As Integer, ByVal objParam() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Order must match the blocking method.
            Return Me.BeginInvoke("RaporCrystal_2", New Object() {strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginRaporCrystal_2.
        ''' </summary>
        Public Function EndRaporCrystal_2(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends a DataTable dt first, then the five RaporCrystal arguments, six in all, and
        ''' returns a String. Every RaporCrystal argument therefore sits one index later than in
        ''' RaporCrystal; strReportName is at index 1.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RaporCrystal1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RaporCrystal1(ByVal dt As DataTable, ByVal strReportName As String, ByVal strParamList As String, ByVal CURRENT_PRINTER As String, ByVal intCopy As Integer, ByVal objParam() As Object) As String
            ' dt must have a TableName, because XML serialization of an unnamed DataTable throws.
            Dim results() As Object = Me.Invoke("RaporCrystal1", New Object() {dt, strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam})
            ' Index 0 is the RaporCrystal1Result value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' dt, then the five report arguments, then callback and state.
        ''' </summary>
        Public Function BeginRaporCrystal1(ByVal dt As DataTable, ByVal strReportName As String, ByVal strParamList As String, ByVal CURRENT_PRINTER As String, ByVal intCopy As Integer, ByVal objParam() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The DataTable is held by reference until the call ends.
            Return Me.BeginInvoke("RaporCrystal1", New Object() {dt, strReportName, strParamList, CURRENT_PRINTER, intCopy, objParam}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginRaporCrystal1.
        ''' </summary>
        Public Function EndRaporCrystal1(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends strSp, strParamList and objParamVal and returns a DataSet read from the response.
        ''' The returned DataSet is a new object built from the response schema and data.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Kayit_Oku", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Kayit_Oku(ByVal strSp As String, ByVal strParamList As String, ByVal objParamVal() As Object) As DataSet
            ' objParamVal entries go out with xsi:type attributes naming their types.
            Dim results() As Object = Me.Invoke("Kayit_Oku", New Object() {strSp, strParamList, objParamVal})
            ' Same argument rules as Kayit_EkleGuncelleSil. A Nothing in results(0) comes back as
            ' Nothing rather than an empty DataSet.
            Return CType(results(0),DataSet)
        End Function
        
        ''' <summary>
        ''' Same three arguments as Kayit_Oku.
        ''' </summary>
        Public Function BeginKayit_Oku(ByVal strSp As String, ByVal strParamList As String, ByVal objParamVal() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' strSp, strParamList, objParamVal.
            Return Me.BeginInvoke("Kayit_Oku", New Object() {strSp, strParamList, objParamVal}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginKayit_Oku and returns a DataSet built from the
        ''' response.
        ''' </summary>
        Public Function EndKayit_Oku(ByVal asyncResult As System.IAsyncResult) As DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through as in the blocking method.
            Return CType(results(0),DataSet)
        End Function
        
        ''' <summary>
        ''' Sends strSp, the DataSet dsHar and the Boolean blnEvrakSil and returns a String.
        ''' blnEvrakSil goes out as true or false.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DepoSevkEKLStokHarKaydet", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DepoSevkEKLStokHarKaydet(ByVal strSp As String, ByVal dsHar As DataSet, ByVal blnEvrakSil As Boolean) As String
            ' blnEvrakSil is sent as given and is not read back from the response.
            Dim results() As Object = Me.Invoke("DepoSevkEKLStokHarKaydet", New Object() {strSp, dsHar, blnEvrakSil})
            ' Index 0 is the DepoSevkEKLStokHarKaydetResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Three operation arguments in the blocking method's order.
        ''' </summary>
        Public Function BeginDepoSevkEKLStokHarKaydet(ByVal strSp As String, ByVal dsHar As DataSet, ByVal blnEvrakSil As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' strSp, dsHar, blnEvrakSil.
            Return Me.BeginInvoke("DepoSevkEKLStokHarKaydet", New Object() {strSp, dsHar, blnEvrakSil}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginDepoSevkEKLStokHarKaydet.
        ''' </summary>
        Public Function EndDepoSevkEKLStokHarKaydet(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends three DataSets and sixteen scalar values, nineteen elements at indexes 0 to 18,
        ''' and returns a String. For example, dblYeniUrunMiktar sits at index 11 and
        ''' dblEskiUrunMiktar at index 16, and each Double is written in invariant format, so 12.5
        ''' goes out as 12.5 whatever the client's culture.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OnayliUretim", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OnayliUretim(ByVal dsListe As DataSet, ByVal dsPlanlama As DataSet, ByVal dsIsEmri As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strYeniUrunBarkod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal strYeniUrunParti As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date) As String
            ' Nineteen arguments, many sharing a type, are tied to their elements only by position
            ' in this array. Swapping dblYeniUrunMiktar and dblEskiUrunMiktar, or any two Strings,
            ' compiles, serializes and sends the values under each other's names.
            Dim results() As Object = Me.Invoke("OnayliUretim", New Object() {dsListe, dsPlanlama, dsIsEmri, intFirmaNo, strYil, intUserNo, strIsEmriKodu, strYeniUrunBarkod, strYeniUrunKodu, strYeniUrunAdi, strYeniUrunParti, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih})
            ' Index 0 is the OnayliUretimResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Nineteen operation arguments in the blocking method's order, then callback and state.
        ''' </summary>
        Public Function BeginOnayliUretim(ByVal dsListe As DataSet, ByVal dsPlanlama As DataSet, ByVal dsIsEmri As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strYeniUrunBarkod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal strYeniUrunParti As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' This array must stay identical to the one in OnayliUretim, index for index.
            Return Me.BeginInvoke("OnayliUretim", New Object() {dsListe, dsPlanlama, dsIsEmri, intFirmaNo, strYil, intUserNo, strIsEmriKodu, strYeniUrunBarkod, strYeniUrunKodu, strYeniUrunAdi, strYeniUrunParti, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginOnayliUretim.
        ''' </summary>
        Public Function EndOnayliUretim(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends OnayliUretim's nineteen values plus dsUrt, twenty elements, and returns a String.
        ''' The three leading DataSets and dsUrt are held by reference until the call ends.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OnayliUretim_2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OnayliUretim_2(ByVal dsListe As DataSet, ByVal dsPlanlama As DataSet, ByVal dsIsEmri As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strYeniUrunBarkod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal strYeniUrunParti As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal dsUrt As DataSet) As String
            ' This array equals OnayliUretim's with dsUrt appended at index 19, so dsUrt must stay
            ' last.
            Dim results() As Object = Me.Invoke("OnayliUretim_2", New Object() {dsListe, dsPlanlama, dsIsEmri, intFirmaNo, strYil, intUserNo, strIsEmriKodu, strYeniUrunBarkod, strYeniUrunKodu, strYeniUrunAdi, strYeniUrunParti, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih, dsUrt})
            ' Index 0 is the OnayliUretim_2Result value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Twenty operation arguments, dsUrt last, then callback and state.
        ''' </summary>
        Public Function BeginOnayliUretim_2(ByVal dsListe As DataSet, ByVal dsPlanlama As DataSet, ByVal dsIsEmri As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strYeniUrunBarkod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal strYeniUrunParti As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal dsUrt As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' dsUrt at index 19, as in the blocking call.
            Return Me.BeginInvoke("OnayliUretim_2", New Object() {dsListe, dsPlanlama, dsIsEmri, intFirmaNo, strYil, intUserNo, strIsEmriKodu, strYeniUrunBarkod, strYeniUrunKodu, strYeniUrunAdi, strYeniUrunParti, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih, dsUrt}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginOnayliUretim_2.
        ''' </summary>
        Public Function EndOnayliUretim_2(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends twenty-one elements and returns a String. intReceteCinsi at index 6 and dsUrt at
        ''' index 20 are what set this array apart from OnayliUretim's.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OnayliUretim_3", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OnayliUretim_3(ByVal dsListe As DataSet, ByVal dsPlanlama As DataSet, ByVal dsIsEmri As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal intReceteCinsi As Integer, ByVal strIsEmriKodu As String, ByVal strYeniUrunBarkod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal strYeniUrunParti As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal dsUrt As DataSet) As String
            ' intReceteCinsi sits at index 6, between intUserNo and strIsEmriKodu. Every later
            ' argument is therefore one position further on than in OnayliUretim_2; for example,
            ' strIsEmriKodu moves from index 6 to index 7. Copying one array into the other shifts
            ' all of those values.
            Dim results() As Object = Me.Invoke("OnayliUretim_3", New Object() {dsListe, dsPlanlama, dsIsEmri, intFirmaNo, strYil, intUserNo, intReceteCinsi, strIsEmriKodu, strYeniUrunBarkod, strYeniUrunKodu, strYeniUrunAdi, strYeniUrunParti, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih, dsUrt})
            ' Index 0 is the OnayliUretim_3Result value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Twenty-one operation arguments, intReceteCinsi seventh, then callback and state.
        ''' </summary>
        Public Function BeginOnayliUretim_3(ByVal dsListe As DataSet, ByVal dsPlanlama As DataSet, ByVal dsIsEmri As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal intReceteCinsi As Integer, ByVal strIsEmriKodu As String, ByVal strYeniUrunBarkod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal strYeniUrunParti As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal dsUrt As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The array must match OnayliUretim_3 index for index, with dsUrt at index 20.
            Return Me.BeginInvoke("OnayliUretim_3", New Object() {dsListe, dsPlanlama, dsIsEmri, intFirmaNo, strYil, intUserNo, intReceteCinsi, strIsEmriKodu, strYeniUrunBarkod, strYeniUrunKodu, strYeniUrunAdi, strYeniUrunParti, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih, dsUrt}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginOnayliUretim_3.
        ''' </summary>
        Public Function EndOnayliUretim_3(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends dsUrt, strIsEmriKod and intUserNo and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UretimBilgileriKaydet", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UretimBilgileriKaydet(ByVal dsUrt As DataSet, ByVal strIsEmriKod As String, ByVal intUserNo As Integer) As String
            ' dsUrt is first here, while the OnayliUretim variants that take dsUrt send it last.
            Dim results() As Object = Me.Invoke("UretimBilgileriKaydet", New Object() {dsUrt, strIsEmriKod, intUserNo})
            ' Index 0 is the UretimBilgileriKaydetResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Three operation arguments, then callback and state.
        ''' </summary>
        Public Function BeginUretimBilgileriKaydet(ByVal dsUrt As DataSet, ByVal strIsEmriKod As String, ByVal intUserNo As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' dsUrt, strIsEmriKod, intUserNo.
            Return Me.BeginInvoke("UretimBilgileriKaydet", New Object() {dsUrt, strIsEmriKod, intUserNo}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginUretimBilgileriKaydet.
        ''' </summary>
        Public Function EndUretimBilgileriKaydet(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends two DataSets and eight scalar values, ten elements, and returns a String. dTarih
        ''' is at index 8 and intSevkDepo at index 9.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PlanliUretim_2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlanliUretim_2(ByVal dsListe As DataSet, ByVal dsPlanlama As DataSet, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strUrunKodu As String, ByVal strUrunAdi As String, ByVal strUrunParti As String, ByVal dblUrunMiktar As Double, ByVal dTarih As Date, ByVal intSevkDepo As Integer) As String
            ' Here dTarih comes before intSevkDepo, the reverse of PlanliUretim. The array is
            ' untyped, so a swapped pair still compiles and fails only when serialization meets a
            ' Date where an Integer is expected.
            Dim results() As Object = Me.Invoke("PlanliUretim_2", New Object() {dsListe, dsPlanlama, intUserNo, strIsEmriKodu, strUrunKodu, strUrunAdi, strUrunParti, dblUrunMiktar, dTarih, intSevkDepo})
            ' Index 0 is the PlanliUretim_2Result value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Ten operation arguments in the blocking method's order.
        ''' </summary>
        Public Function BeginPlanliUretim_2(ByVal dsListe As DataSet, ByVal dsPlanlama As DataSet, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strUrunKodu As String, ByVal strUrunAdi As String, ByVal strUrunParti As String, ByVal dblUrunMiktar As Double, ByVal dTarih As Date, ByVal intSevkDepo As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Keep dTarih before intSevkDepo here, as in PlanliUretim_2.
            Return Me.BeginInvoke("PlanliUretim_2", New Object() {dsListe, dsPlanlama, intUserNo, strIsEmriKodu, strUrunKodu, strUrunAdi, strUrunParti, dblUrunMiktar, dTarih, intSevkDepo}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginPlanliUretim_2.
        ''' </summary>
        Public Function EndPlanliUretim_2(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends intUserNo, strIsEmriKodu, three Doubles and dTarih, six elements, and returns a
        ''' String. The Doubles are written in invariant format, so 2.5 is sent as 2.5.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PlanlidanOnayliUretim", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlanlidanOnayliUretim(ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal dblKoliKat As Double, ByVal dblPaketKat As Double, ByVal dblMiktar As Double, ByVal dTarih As Date) As String
            ' dblKoliKat, dblPaketKat and dblMiktar are all Doubles in adjacent positions, so
            ' swapping any two compiles and sends the values under each other's names.
            Dim results() As Object = Me.Invoke("PlanlidanOnayliUretim", New Object() {intUserNo, strIsEmriKodu, dblKoliKat, dblPaketKat, dblMiktar, dTarih})
            ' Index 0 is the PlanlidanOnayliUretimResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Six operation arguments, then callback and state.
        ''' </summary>
        Public Function BeginPlanlidanOnayliUretim(ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal dblKoliKat As Double, ByVal dblPaketKat As Double, ByVal dblMiktar As Double, ByVal dTarih As Date, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' intUserNo, strIsEmriKodu, dblKoliKat, dblPaketKat, dblMiktar, dTarih.
            Return Me.BeginInvoke("PlanlidanOnayliUretim", New Object() {intUserNo, strIsEmriKodu, dblKoliKat, dblPaketKat, dblMiktar, dTarih}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginPlanlidanOnayliUretim.
        ''' </summary>
        Public Function EndPlanlidanOnayliUretim(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends one DataSet and ten scalar values, eleven elements at indexes 0 to 10, and returns
        ''' a String. intSevkDepo is at index 8, dTarih at index 9 and strUrunMuhKod last at index
        ''' 10.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PlanliUretim", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PlanliUretim(ByVal dsListe As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strUrunMuhGrpKod As String, ByVal strUrunKodu As String, ByVal dblUrunMiktar As Double, ByVal intSevkDepo As Integer, ByVal dTarih As Date, ByVal strUrunMuhKod As String) As String
            ' dblUrunMiktar, intSevkDepo and dTarih follow each other in this order.
            ' PlanliUretim_2 sends the last two the other way round.
            Dim results() As Object = Me.Invoke("PlanliUretim", New Object() {dsListe, intFirmaNo, strYil, intUserNo, strIsEmriKodu, strUrunMuhGrpKod, strUrunKodu, dblUrunMiktar, intSevkDepo, dTarih, strUrunMuhKod})
            ' Index 0 is the PlanliUretimResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Eleven operation arguments in the blocking method's order.
        ''' </summary>
        Public Function BeginPlanliUretim(ByVal dsListe As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strUrunMuhGrpKod As String, ByVal strUrunKodu As String, ByVal dblUrunMiktar As Double, ByVal intSevkDepo As Integer, ByVal dTarih As Date, ByVal strUrunMuhKod As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Keep intSevkDepo before dTarih here, as in PlanliUretim.
            Return Me.BeginInvoke("PlanliUretim", New Object() {dsListe, intFirmaNo, strYil, intUserNo, strIsEmriKodu, strUrunMuhGrpKod, strUrunKodu, dblUrunMiktar, intSevkDepo, dTarih, strUrunMuhKod}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginPlanliUretim.
        ''' </summary>
        Public Function EndPlanliUretim(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends three DataSets and fifteen scalar values, eighteen elements, and returns a String.
        ''' dblYeniUrunMiktar is at index 10 here, one earlier than in OnayliUretim.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/OnayliUretim_1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OnayliUretim_1(ByVal dsListe As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmri As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strYeniUrunBarkod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date) As String
            ' dsStokHar takes the place of dsPlanlama, and there is no strYeniUrunParti. That
            ' makes this array 18 elements long against OnayliUretim's 19, and every value after
            ' strYeniUrunAdi sits one index earlier.
            Dim results() As Object = Me.Invoke("OnayliUretim_1", New Object() {dsListe, dsStokHar, dsIsEmri, intFirmaNo, strYil, intUserNo, strIsEmriKodu, strYeniUrunBarkod, strYeniUrunKodu, strYeniUrunAdi, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih})
            ' Index 0 is the OnayliUretim_1Result value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Eighteen operation arguments in the blocking method's order.
        ''' </summary>
        Public Function BeginOnayliUretim_1(ByVal dsListe As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmri As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strYeniUrunBarkod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' dsStokHar at index 1, and no strYeniUrunParti, as in OnayliUretim_1.
            Return Me.BeginInvoke("OnayliUretim_1", New Object() {dsListe, dsStokHar, dsIsEmri, intFirmaNo, strYil, intUserNo, strIsEmriKodu, strYeniUrunBarkod, strYeniUrunKodu, strYeniUrunAdi, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginOnayliUretim_1.
        ''' </summary>
        Public Function EndOnayliUretim_1(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends dsStokHar, dsMikroStokHar and dsFlag and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DepoSevkOnay", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DepoSevkOnay(ByVal dsStokHar As DataSet, ByVal dsMikroStokHar As DataSet, ByVal dsFlag As DataSet) As String
            ' Three DataSets in a row. Only their order separates dsStokHar from dsMikroStokHar,
            ' since the array carries no types.
            Dim results() As Object = Me.Invoke("DepoSevkOnay", New Object() {dsStokHar, dsMikroStokHar, dsFlag})
            ' Index 0 is the DepoSevkOnayResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Three DataSets, then callback and state.
        ''' </summary>
        Public Function BeginDepoSevkOnay(ByVal dsStokHar As DataSet, ByVal dsMikroStokHar As DataSet, ByVal dsFlag As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The DataSets are referenced, not copied, until the call ends.
            Return Me.BeginInvoke("DepoSevkOnay", New Object() {dsStokHar, dsMikroStokHar, dsFlag}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginDepoSevkOnay.
        ''' </summary>
        Public Function EndDepoSevkOnay(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends three DataSets and blnTeslimAlinacak, four elements, and returns a String. The
        ''' Boolean goes out as true or false.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DepoSevkOnayi", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DepoSevkOnayi(ByVal dsStokHar As DataSet, ByVal dsMikroStokHar As DataSet, ByVal dsFlag As DataSet, ByVal blnTeslimAlinacak As Boolean) As String
            ' Same as DepoSevkOnay plus blnTeslimAlinacak as the last element.
            Dim results() As Object = Me.Invoke("DepoSevkOnayi", New Object() {dsStokHar, dsMikroStokHar, dsFlag, blnTeslimAlinacak})
            ' Index 0 is the DepoSevkOnayiResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Four operation arguments in the blocking method's order.
        ''' </summary>
        Public Function BeginDepoSevkOnayi(ByVal dsStokHar As DataSet, ByVal dsMikroStokHar As DataSet, ByVal dsFlag As DataSet, ByVal blnTeslimAlinacak As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' blnTeslimAlinacak stays at index 3.
            Return Me.BeginInvoke("DepoSevkOnayi", New Object() {dsStokHar, dsMikroStokHar, dsFlag, blnTeslimAlinacak}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginDepoSevkOnayi.
        ''' </summary>
        Public Function EndDepoSevkOnayi(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends dsStokHar and dsFlag and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DepoSevkTeslimAl", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DepoSevkTeslimAl(ByVal dsStokHar As DataSet, ByVal dsFlag As DataSet) As String
            ' DepoSevkTeslimAl_1 takes the same two DataSets with strSp ahead of them.
            Dim results() As Object = Me.Invoke("DepoSevkTeslimAl", New Object() {dsStokHar, dsFlag})
            ' Index 0 is the DepoSevkTeslimAlResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Two DataSets, then callback and state.
        ''' </summary>
        Public Function BeginDepoSevkTeslimAl(ByVal dsStokHar As DataSet, ByVal dsFlag As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' dsStokHar at index 0, dsFlag at index 1.
            Return Me.BeginInvoke("DepoSevkTeslimAl", New Object() {dsStokHar, dsFlag}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginDepoSevkTeslimAl.
        ''' </summary>
        Public Function EndDepoSevkTeslimAl(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends a single DataSet, dsDurum, and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisAracDurumGuncelle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisAracDurumGuncelle(ByVal dsDurum As DataSet) As String
            ' The one-element array maps to the dsDurum element.
            Dim results() As Object = Me.Invoke("SiparisAracDurumGuncelle", New Object() {dsDurum})
            ' Same single dsDurum argument as SiparisDurumGuncelle; only the operation name
            ' differs.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' dsDurum is the only operation argument.
        ''' </summary>
        Public Function BeginSiparisAracDurumGuncelle(ByVal dsDurum As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same one-element array as the blocking call.
            Return Me.BeginInvoke("SiparisAracDurumGuncelle", New Object() {dsDurum}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSiparisAracDurumGuncelle.
        ''' </summary>
        Public Function EndSiparisAracDurumGuncelle(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends a single DataSet, dsDurum, and returns a String read from
        ''' SiparisDurumGuncelleResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisDurumGuncelle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisDurumGuncelle(ByVal dsDurum As DataSet) As String
            ' The one-element array maps to the dsDurum element.
            Dim results() As Object = Me.Invoke("SiparisDurumGuncelle", New Object() {dsDurum})
            ' Same single dsDurum argument as SiparisAracDurumGuncelle.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' dsDurum is the only operation argument.
        ''' </summary>
        Public Function BeginSiparisDurumGuncelle(ByVal dsDurum As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same array as SiparisDurumGuncelle.
            Return Me.BeginInvoke("SiparisDurumGuncelle", New Object() {dsDurum}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSiparisDurumGuncelle.
        ''' </summary>
        Public Function EndSiparisDurumGuncelle(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends strSp, dsStokHar and dsFlag and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DepoSevkTeslimAl_1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DepoSevkTeslimAl_1(ByVal strSp As String, ByVal dsStokHar As DataSet, ByVal dsFlag As DataSet) As String
            ' strSp leads the array here, ahead of dsStokHar and dsFlag. DepoSevkTeslimAl has no
            ' strSp at all.
            Dim results() As Object = Me.Invoke("DepoSevkTeslimAl_1", New Object() {strSp, dsStokHar, dsFlag})
            ' Index 0 is the DepoSevkTeslimAl_1Result value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Three operation arguments, strSp first.
        ''' </summary>
        Public Function BeginDepoSevkTeslimAl_1(ByVal strSp As String, ByVal dsStokHar As DataSet, ByVal dsFlag As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' strSp, dsStokHar, dsFlag.
            Return Me.BeginInvoke("DepoSevkTeslimAl_1", New Object() {strSp, dsStokHar, dsFlag}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginDepoSevkTeslimAl_1.
        ''' </summary>
        Public Function EndDepoSevkTeslimAl_1(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends dsSayim then dsSayimMikro and returns a String. SayimKaydet takes the same two
        ''' DataSets under a different operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SayimEKLKaydet", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SayimEKLKaydet(ByVal dsSayim As DataSet, ByVal dsSayimMikro As DataSet) As String
            ' Same parameters as SayimEKLKaydet; only the operation name differs.
            Dim results() As Object = Me.Invoke("SayimEKLKaydet", New Object() {dsSayim, dsSayimMikro})
            ' Index 0 is the SayimEKLKaydetResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Two DataSets, then callback and state.
        ''' </summary>
        Public Function BeginSayimEKLKaydet(ByVal dsSayim As DataSet, ByVal dsSayimMikro As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' dsSayim at index 0, dsSayimMikro at index 1.
            Return Me.BeginInvoke("SayimEKLKaydet", New Object() {dsSayim, dsSayimMikro}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSayimEKLKaydet.
        ''' </summary>
        Public Function EndSayimEKLKaydet(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends dsSayim then dsSayimMikro and returns a String. SayimEKLKaydet takes the same two
        ''' DataSets under a different operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SayimKaydet", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SayimKaydet(ByVal dsSayim As DataSet, ByVal dsSayimMikro As DataSet) As String
            ' Same parameters as SayimKaydet; only the operation name differs.
            Dim results() As Object = Me.Invoke("SayimKaydet", New Object() {dsSayim, dsSayimMikro})
            ' Index 0 is the SayimKaydetResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Two DataSets, then callback and state.
        ''' </summary>
        Public Function BeginSayimKaydet(ByVal dsSayim As DataSet, ByVal dsSayimMikro As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same order as SayimKaydet.
            Return Me.BeginInvoke("SayimKaydet", New Object() {dsSayim, dsSayimMikro}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSayimKaydet.
        ''' </summary>
        Public Function EndSayimKaydet(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends strIp and dsListe and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SayimYazdirKaydet", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SayimYazdirKaydet(ByVal strIp As String, ByVal dsListe As DataSet) As String
            ' dsListe is the only DataSet here, and strIp precedes it in the array.
            Dim results() As Object = Me.Invoke("SayimYazdirKaydet", New Object() {strIp, dsListe})
            ' Index 0 is the SayimYazdirKaydetResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' strIp and dsListe, then callback and state.
        ''' </summary>
        Public Function BeginSayimYazdirKaydet(ByVal strIp As String, ByVal dsListe As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' strIp at index 0, dsListe at index 1.
            Return Me.BeginInvoke("SayimYazdirKaydet", New Object() {strIp, dsListe}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSayimYazdirKaydet.
        ''' </summary>
        Public Function EndSayimYazdirKaydet(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends four DataSets, dsIsEmri, dsStokHar, dsIsEmriHar and dsMuhFis, and returns a
        ''' String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Uretim", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Uretim(ByVal dsIsEmri As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmriHar As DataSet, ByVal dsMuhFis As DataSet) As String
            ' Uretim_1 has exactly these parameters. Only the operation name decides which of the
            ' two the service runs.
            Dim results() As Object = Me.Invoke("Uretim", New Object() {dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis})
            ' Index 0 is the UretimResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Four DataSets in the blocking method's order.
        ''' </summary>
        Public Function BeginUretim(ByVal dsIsEmri As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmriHar As DataSet, ByVal dsMuhFis As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The DataSets are referenced, not copied, until the call ends.
            Return Me.BeginInvoke("Uretim", New Object() {dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginUretim.
        ''' </summary>
        Public Function EndUretim(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends strSeri, intEvrakNo, dsStokHar and dsMuhFis and returns a String. dsStokHar and
        ''' dsMuhFis also appear, in the same relative order, in Uretim.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UrunBozma", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UrunBozma(ByVal strSeri As String, ByVal intEvrakNo As Integer, ByVal dsStokHar As DataSet, ByVal dsMuhFis As DataSet) As String
            ' strSeri and intEvrakNo come before the two DataSets in this array.
            Dim results() As Object = Me.Invoke("UrunBozma", New Object() {strSeri, intEvrakNo, dsStokHar, dsMuhFis})
            ' Index 0 is the UrunBozmaResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Four operation arguments, then callback and state.
        ''' </summary>
        Public Function BeginUrunBozma(ByVal strSeri As String, ByVal intEvrakNo As Integer, ByVal dsStokHar As DataSet, ByVal dsMuhFis As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' strSeri, intEvrakNo, dsStokHar, dsMuhFis.
            Return Me.BeginInvoke("UrunBozma", New Object() {strSeri, intEvrakNo, dsStokHar, dsMuhFis}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginUrunBozma.
        ''' </summary>
        Public Function EndUrunBozma(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends dsIsEmri, dsStokHar, dsIsEmriHar and dsMuhFis and returns a String read from
        ''' Uretim_1Result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Uretim_1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Uretim_1(ByVal dsIsEmri As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmriHar As DataSet, ByVal dsMuhFis As DataSet) As String
            ' Same arguments as Uretim; only the operation name differs.
            Dim results() As Object = Me.Invoke("Uretim_1", New Object() {dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis})
            ' A missing value gives Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Four DataSets, then callback and state.
        ''' </summary>
        Public Function BeginUretim_1(ByVal dsIsEmri As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmriHar As DataSet, ByVal dsMuhFis As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same order as Uretim_1.
            Return Me.BeginInvoke("Uretim_1", New Object() {dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginUretim_1.
        ''' </summary>
        Public Function EndUretim_1(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends five DataSets and sixteen scalar values, twenty-one elements at indexes 0 to 20,
        ''' and returns a String. strUrunMuhKod is at index 20 here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Uretim_2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Uretim_2(ByVal dsListe As DataSet, ByVal dsIsEmri As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmriHar As DataSet, ByVal dsMuhFis As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strUrunMuhGrpKod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal strUrunMuhKod As String) As String
            ' Twenty-one arguments bound by position only. strUrunMuhKod is last here but sits
            ' near the end, before strUrunBarkod and strAciklama, in Uretim_3 and Uretim_4.
            Dim results() As Object = Me.Invoke("Uretim_2", New Object() {dsListe, dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis, intFirmaNo, strYil, intUserNo, strIsEmriKodu, strUrunMuhGrpKod, strYeniUrunKodu, strYeniUrunAdi, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih, strUrunMuhKod})
            ' Index 0 is the Uretim_2Result value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Twenty-one operation arguments in the blocking method's order.
        ''' </summary>
        Public Function BeginUretim_2(ByVal dsListe As DataSet, ByVal dsIsEmri As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmriHar As DataSet, ByVal dsMuhFis As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strUrunMuhGrpKod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal strUrunMuhKod As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' This array must stay identical to Uretim_2's, index for index.
            Return Me.BeginInvoke("Uretim_2", New Object() {dsListe, dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis, intFirmaNo, strYil, intUserNo, strIsEmriKodu, strUrunMuhGrpKod, strYeniUrunKodu, strYeniUrunAdi, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih, strUrunMuhKod}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginUretim_2.
        ''' </summary>
        Public Function EndUretim_2(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends six DataSets and nineteen scalar values, twenty-five elements, and returns a
        ''' String. For example, strUrunMuhKod moves from index 20 in Uretim_2 to index 22 here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Uretim_3", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Uretim_3(ByVal dsListe As DataSet, ByVal dsIsEmri As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmriHar As DataSet, ByVal dsMuhFis As DataSet, ByVal dsPlanlama As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strUrunMuhGrpKod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal strYeniUrunParti As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal strUrunMuhKod As String, ByVal strUrunBarkod As String, ByVal strAciklama As String) As String
            ' Compared with Uretim_2, this inserts dsPlanlama at index 5 and strYeniUrunParti
            ' after strYeniUrunAdi, and appends strUrunBarkod and strAciklama, for 25 elements in
            ' all.
            Dim results() As Object = Me.Invoke("Uretim_3", New Object() {dsListe, dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis, dsPlanlama, intFirmaNo, strYil, intUserNo, strIsEmriKodu, strUrunMuhGrpKod, strYeniUrunKodu, strYeniUrunAdi, strYeniUrunParti, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih, strUrunMuhKod, strUrunBarkod, strAciklama})
            ' Index 0 is the Uretim_3Result value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Twenty-five operation arguments in the blocking method's order.
        ''' </summary>
        Public Function BeginUretim_3(ByVal dsListe As DataSet, ByVal dsIsEmri As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmriHar As DataSet, ByVal dsMuhFis As DataSet, ByVal dsPlanlama As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal strIsEmriKodu As String, ByVal strUrunMuhGrpKod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal strYeniUrunParti As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal strUrunMuhKod As String, ByVal strUrunBarkod As String, ByVal strAciklama As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' dsPlanlama at index 5 and strAciklama last at index 24.
            Return Me.BeginInvoke("Uretim_3", New Object() {dsListe, dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis, dsPlanlama, intFirmaNo, strYil, intUserNo, strIsEmriKodu, strUrunMuhGrpKod, strYeniUrunKodu, strYeniUrunAdi, strYeniUrunParti, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih, strUrunMuhKod, strUrunBarkod, strAciklama}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginUretim_3.
        ''' </summary>
        Public Function EndUretim_3(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends twenty-six elements and returns a String. strUrunMuhKod is at index 23 and
        ''' strAciklama at index 25.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Uretim_4", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Uretim_4(ByVal dsListe As DataSet, ByVal dsIsEmri As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmriHar As DataSet, ByVal dsMuhFis As DataSet, ByVal dsPlanlama As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal intReceteCinsi As Integer, ByVal strIsEmriKodu As String, ByVal strUrunMuhGrpKod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal strYeniUrunParti As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal strUrunMuhKod As String, ByVal strUrunBarkod As String, ByVal strAciklama As String) As String
            ' This is Uretim_3 with intReceteCinsi inserted at index 9, after intUserNo, for 26
            ' elements. Every later argument moves one index on.
            Dim results() As Object = Me.Invoke("Uretim_4", New Object() {dsListe, dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis, dsPlanlama, intFirmaNo, strYil, intUserNo, intReceteCinsi, strIsEmriKodu, strUrunMuhGrpKod, strYeniUrunKodu, strYeniUrunAdi, strYeniUrunParti, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih, strUrunMuhKod, strUrunBarkod, strAciklama})
            ' Index 0 is the Uretim_4Result value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Twenty-six operation arguments, intReceteCinsi tenth.
        ''' </summary>
        Public Function BeginUretim_4(ByVal dsListe As DataSet, ByVal dsIsEmri As DataSet, ByVal dsStokHar As DataSet, ByVal dsIsEmriHar As DataSet, ByVal dsMuhFis As DataSet, ByVal dsPlanlama As DataSet, ByVal intFirmaNo As Integer, ByVal strYil As String, ByVal intUserNo As Integer, ByVal intReceteCinsi As Integer, ByVal strIsEmriKodu As String, ByVal strUrunMuhGrpKod As String, ByVal strYeniUrunKodu As String, ByVal strYeniUrunAdi As String, ByVal strYeniUrunParti As String, ByVal dblYeniUrunMiktar As Double, ByVal intYeniSevkDepo As Integer, ByVal dYeniTarih As Date, ByVal strEskiUrunKodu As String, ByVal strEskiUrunAdi As String, ByVal dblEskiUrunMiktar As Double, ByVal intEskiSevkDepo As Integer, ByVal dEskiTarih As Date, ByVal strUrunMuhKod As String, ByVal strUrunBarkod As String, ByVal strAciklama As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' intReceteCinsi at index 9, as in Uretim_4.
            Return Me.BeginInvoke("Uretim_4", New Object() {dsListe, dsIsEmri, dsStokHar, dsIsEmriHar, dsMuhFis, dsPlanlama, intFirmaNo, strYil, intUserNo, intReceteCinsi, strIsEmriKodu, strUrunMuhGrpKod, strYeniUrunKodu, strYeniUrunAdi, strYeniUrunParti, dblYeniUrunMiktar, intYeniSevkDepo, dYeniTarih, strEskiUrunKodu, strEskiUrunAdi, dblEskiUrunMiktar, intEskiSevkDepo, dEskiTarih, strUrunMuhKod, strUrunBarkod, strAciklama}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginUretim_4.
        ''' </summary>
        Public Function EndUretim_4(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends dsListe, dsStokHar, dsFlag, strEvrakNo, intFirmaNo and intUserNo and returns a
        ''' String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DepoSevkTeslimAl_2", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DepoSevkTeslimAl_2(ByVal dsListe As DataSet, ByVal dsStokHar As DataSet, ByVal dsFlag As DataSet, ByVal strEvrakNo As String, ByVal intFirmaNo As Integer, ByVal intUserNo As Integer) As String
            ' The three DataSets come first, then strEvrakNo, intFirmaNo and intUserNo. intFirmaNo
            ' and intUserNo are both Integers, so a swap compiles and serializes.
            Dim results() As Object = Me.Invoke("DepoSevkTeslimAl_2", New Object() {dsListe, dsStokHar, dsFlag, strEvrakNo, intFirmaNo, intUserNo})
            ' Index 0 is the DepoSevkTeslimAl_2Result value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Six operation arguments in the blocking method's order.
        ''' </summary>
        Public Function BeginDepoSevkTeslimAl_2(ByVal dsListe As DataSet, ByVal dsStokHar As DataSet, ByVal dsFlag As DataSet, ByVal strEvrakNo As String, ByVal intFirmaNo As Integer, ByVal intUserNo As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same array as DepoSevkTeslimAl_2.
            Return Me.BeginInvoke("DepoSevkTeslimAl_2", New Object() {dsListe, dsStokHar, dsFlag, strEvrakNo, intFirmaNo, intUserNo}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginDepoSevkTeslimAl_2.
        ''' </summary>
        Public Function EndDepoSevkTeslimAl_2(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends ten elements and returns a String. blnTeslimatYok is at index 3 of the request,
        ''' but its returned value is read from index 1 of the results, because the results hold
        ''' only the return value and the ByRef value, in that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisEkleGuncelle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisEkleGuncelle(ByVal strStokKodu As String, ByVal intBirimPntr As Integer, ByVal dblMiktar As Double, ByRef blnTeslimatYok As Boolean, ByVal strSeri As String, ByVal intEvrakNo As Integer, ByVal intTip As Integer, ByVal intCins As Integer, ByVal strParamList As String, ByVal objParamVal() As Object) As String
            ' blnTeslimatYok goes out with the caller's current value and is overwritten from the
            ' response. It is both an input and an output of this call.
            Dim results() As Object = Me.Invoke("SiparisEkleGuncelle", New Object() {strStokKodu, intBirimPntr, dblMiktar, blnTeslimatYok, strSeri, intEvrakNo, intTip, intCins, strParamList, objParamVal})
            ' results(0) holds the return value and results(1) holds the value sent back for the
            ' ByRef blnTeslimatYok. Swapping the indexes mixes the String result with the flag.
            blnTeslimatYok = CType(results(1),Boolean)
            ' The String is read after the flag, so a caller that catches an exception from the
            ' flag conversion gets no String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' blnTeslimatYok is taken by value here because the returned flag exists only once the
        ''' response arrives. It comes back through the ByRef parameter of EndSiparisEkleGuncelle.
        ''' </summary>
        Public Function BeginSiparisEkleGuncelle(ByVal strStokKodu As String, ByVal intBirimPntr As Integer, ByVal dblMiktar As Double, ByVal blnTeslimatYok As Boolean, ByVal strSeri As String, ByVal intEvrakNo As Integer, ByVal intTip As Integer, ByVal intCins As Integer, ByVal strParamList As String, ByVal objParamVal() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The ten values go out exactly as in SiparisEkleGuncelle, with blnTeslimatYok at
            ' index 3.
            Return Me.BeginInvoke("SiparisEkleGuncelle", New Object() {strStokKodu, intBirimPntr, dblMiktar, blnTeslimatYok, strSeri, intEvrakNo, intTip, intCins, strParamList, objParamVal}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' blnTeslimatYok is assigned only after EndInvoke returns. If EndInvoke throws, the
        ''' caller's variable keeps whatever it held before.
        ''' </summary>
        Public Function EndSiparisEkleGuncelle(ByVal asyncResult As System.IAsyncResult, ByRef blnTeslimatYok As Boolean) As String
            ' Blocks until the response is in if the call is still running.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Index 1 is the ByRef value; a Nothing there would convert to False.
            blnTeslimatYok = CType(results(1),Boolean)
            ' Index 0 is the String result.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Same ten arguments as SiparisEkleGuncelle, with blnTeslimatYok ByRef at index 3 of the
        ''' request, under the operation name SiparisEkleGuncelle_PL; returns a String and writes
        ''' the returned flag back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisEkleGuncelle_PL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisEkleGuncelle_PL(ByVal strStokKodu As String, ByVal intBirimPntr As Integer, ByVal dblMiktar As Double, ByRef blnTeslimatYok As Boolean, ByVal strSeri As String, ByVal intEvrakNo As Integer, ByVal intTip As Integer, ByVal intCins As Integer, ByVal strParamList As String, ByVal objParamVal() As Object) As String
            ' blnTeslimatYok is sent with the caller's current value.
            Dim results() As Object = Me.Invoke("SiparisEkleGuncelle_PL", New Object() {strStokKodu, intBirimPntr, dblMiktar, blnTeslimatYok, strSeri, intEvrakNo, intTip, intCins, strParamList, objParamVal})
            ' As in SiparisEkleGuncelle, results(1) is the returned blnTeslimatYok and results(0)
            ' the String result.
            blnTeslimatYok = CType(results(1),Boolean)
            ' Index 0 is the String result.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' blnTeslimatYok is ByVal here; its returned value comes back through
        ''' EndSiparisEkleGuncelle_PL.
        ''' </summary>
        Public Function BeginSiparisEkleGuncelle_PL(ByVal strStokKodu As String, ByVal intBirimPntr As Integer, ByVal dblMiktar As Double, ByVal blnTeslimatYok As Boolean, ByVal strSeri As String, ByVal intEvrakNo As Integer, ByVal intTip As Integer, ByVal intCins As Integer, ByVal strParamList As String, ByVal objParamVal() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same ten-element array as the blocking call.
            Return Me.BeginInvoke("SiparisEkleGuncelle_PL", New Object() {strStokKodu, intBirimPntr, dblMiktar, blnTeslimatYok, strSeri, intEvrakNo, intTip, intCins, strParamList, objParamVal}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Writes the returned flag into the caller's blnTeslimatYok only if EndInvoke returns
        ''' without throwing.
        ''' </summary>
        Public Function EndSiparisEkleGuncelle_PL(ByVal asyncResult As System.IAsyncResult, ByRef blnTeslimatYok As Boolean) As String
            ' Waits here if the call is still running.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Index 1 is the ByRef value.
            blnTeslimatYok = CType(results(1),Boolean)
            ' Index 0 is the String result.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends thirteen elements and returns a String; blnTeslimatYok is ByRef at request index 6
        ''' and is overwritten from the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/VerilenSiparisEkleGuncelle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VerilenSiparisEkleGuncelle(ByVal strCariKodu As String, ByVal strStokKodu As String, ByVal intDepo As Integer, ByVal dTarih As Date, ByVal intBirimPntr As Integer, ByVal dblMiktar As Double, ByRef blnTeslimatYok As Boolean, ByVal strSeri As String, ByVal intEvrakNo As Integer, ByVal intTip As Integer, ByVal intCins As Integer, ByVal strParamList As String, ByVal objParamVal() As Object) As String
            ' dTarih at index 3 is written as xs:dateTime and dblMiktar at index 5 in invariant
            ' number format.
            Dim results() As Object = Me.Invoke("VerilenSiparisEkleGuncelle", New Object() {strCariKodu, strStokKodu, intDepo, dTarih, intBirimPntr, dblMiktar, blnTeslimatYok, strSeri, intEvrakNo, intTip, intCins, strParamList, objParamVal})
            ' results(1) is the returned blnTeslimatYok. The ByRef parameter sits seventh in the
            ' argument list, but it is still the only extra value in the response.
            blnTeslimatYok = CType(results(1),Boolean)
            ' Index 0 is the String result.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' blnTeslimatYok is ByVal here; its returned value is read through
        ''' EndVerilenSiparisEkleGuncelle.
        ''' </summary>
        Public Function BeginVerilenSiparisEkleGuncelle(ByVal strCariKodu As String, ByVal strStokKodu As String, ByVal intDepo As Integer, ByVal dTarih As Date, ByVal intBirimPntr As Integer, ByVal dblMiktar As Double, ByVal blnTeslimatYok As Boolean, ByVal strSeri As String, ByVal intEvrakNo As Integer, ByVal intTip As Integer, ByVal intCins As Integer, ByVal strParamList As String, ByVal objParamVal() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same thirteen-element array as the blocking call.
            Return Me.BeginInvoke("VerilenSiparisEkleGuncelle", New Object() {strCariKodu, strStokKodu, intDepo, dTarih, intBirimPntr, dblMiktar, blnTeslimatYok, strSeri, intEvrakNo, intTip, intCins, strParamList, objParamVal}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Writes the flag back only if EndInvoke returns without throwing.
        ''' </summary>
        Public Function EndVerilenSiparisEkleGuncelle(ByVal asyncResult As System.IAsyncResult, ByRef blnTeslimatYok As Boolean) As String
            ' Blocks until the call completes.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Index 1 holds the returned flag; Nothing would give False.
            blnTeslimatYok = CType(results(1),Boolean)
            ' Index 0 is the String result.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends fifteen elements and returns a String; intIrsNo is ByRef at request index 6.
        ''' objSatir is written as a wrapper element with one int child per entry, so {3, 5} becomes
        ''' two int children with text 3 and 5.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisIrsaliyeListeyeEkle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisIrsaliyeListeyeEkle(ByVal dblMiktar As Double, ByVal strStokKodu As String, ByVal strStokAdi As String, ByVal intSipDepo As Integer, ByVal intIrsDepo As Integer, ByVal intBirimPntr As Integer, ByRef intIrsNo As Integer, ByVal dIrsTarih As Date, ByVal dblIrsaliyeMiktar As Double, ByVal objSatir() As Integer, ByVal dsListe As DataSet, ByVal dsDepoFis As DataSet, ByVal dsStokHarSil As DataSet, ByVal dsSipTeslim As DataSet, ByVal dsStokHar As DataSet) As String
            ' Only intIrsNo comes back from this call. The DataSets and objSatir travel to the
            ' service as XML, so nothing the service does to them reaches the caller's objects.
            Dim results() As Object = Me.Invoke("SiparisIrsaliyeListeyeEkle", New Object() {dblMiktar, strStokKodu, strStokAdi, intSipDepo, intIrsDepo, intBirimPntr, intIrsNo, dIrsTarih, dblIrsaliyeMiktar, objSatir, dsListe, dsDepoFis, dsStokHarSil, dsSipTeslim, dsStokHar})
            ' The intIrsNo the caller sent is replaced by the value in results(1). A caller that
            ' still needs the original number must copy it before the call.
            intIrsNo = CType(results(1),Integer)
            ' Index 0 is the String result, read after intIrsNo has been assigned.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' intIrsNo is passed by value here, and the number the service assigns is read through
        ''' EndSiparisIrsaliyeListeyeEkle.
        ''' </summary>
        Public Function BeginSiparisIrsaliyeListeyeEkle(ByVal dblMiktar As Double, ByVal strStokKodu As String, ByVal strStokAdi As String, ByVal intSipDepo As Integer, ByVal intIrsDepo As Integer, ByVal intBirimPntr As Integer, ByVal intIrsNo As Integer, ByVal dIrsTarih As Date, ByVal dblIrsaliyeMiktar As Double, ByVal objSatir() As Integer, ByVal dsListe As DataSet, ByVal dsDepoFis As DataSet, ByVal dsStokHarSil As DataSet, ByVal dsSipTeslim As DataSet, ByVal dsStokHar As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same fifteen-element array as the blocking call, with intIrsNo at index 6.
            Return Me.BeginInvoke("SiparisIrsaliyeListeyeEkle", New Object() {dblMiktar, strStokKodu, strStokAdi, intSipDepo, intIrsDepo, intBirimPntr, intIrsNo, dIrsTarih, dblIrsaliyeMiktar, objSatir, dsListe, dsDepoFis, dsStokHarSil, dsSipTeslim, dsStokHar}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' intIrsNo is written only if EndInvoke returns without throwing.
        ''' </summary>
        Public Function EndSiparisIrsaliyeListeyeEkle(ByVal asyncResult As System.IAsyncResult, ByRef intIrsNo As Integer) As String
            ' Blocks until the call completes.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Index 1 holds the returned intIrsNo; a Nothing there would convert to 0.
            intIrsNo = CType(results(1),Integer)
            ' Index 0 is the String result.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends dsDepo, dsHar and dsSipRec and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisIrsaliyeKaydet_3", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisIrsaliyeKaydet_3(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsSipRec As DataSet) As String
            ' Same as SiparisIrsaliyeKaydet_2 without dsDurum.
            Dim results() As Object = Me.Invoke("SiparisIrsaliyeKaydet_3", New Object() {dsDepo, dsHar, dsSipRec})
            ' Index 0 is the SiparisIrsaliyeKaydet_3Result value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Three DataSets, then callback and state.
        ''' </summary>
        Public Function BeginSiparisIrsaliyeKaydet_3(ByVal dsDepo As DataSet, ByVal dsHar As DataSet, ByVal dsSipRec As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' dsDepo, dsHar, dsSipRec.
            Return Me.BeginInvoke("SiparisIrsaliyeKaydet_3", New Object() {dsDepo, dsHar, dsSipRec}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSiparisIrsaliyeKaydet_3.
        ''' </summary>
        Public Function EndSiparisIrsaliyeKaydet_3(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends strSp, dsHar and dsSipRec and returns a String read from
        ''' SiparisIrsaliyeKaydetResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisIrsaliyeKaydet", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisIrsaliyeKaydet(ByVal strSp As String, ByVal dsHar As DataSet, ByVal dsSipRec As DataSet) As String
            ' strSp is the first element here, ahead of the DataSets, unlike the numbered
            ' SiparisIrsaliyeKaydet variants.
            Dim results() As Object = Me.Invoke("SiparisIrsaliyeKaydet", New Object() {strSp, dsHar, dsSipRec})
            ' A missing value gives Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Three operation arguments, strSp first.
        ''' </summary>
        Public Function BeginSiparisIrsaliyeKaydet(ByVal strSp As String, ByVal dsHar As DataSet, ByVal dsSipRec As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' strSp at index 0, then the two DataSets.
            Return Me.BeginInvoke("SiparisIrsaliyeKaydet", New Object() {strSp, dsHar, dsSipRec}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSiparisIrsaliyeKaydet.
        ''' </summary>
        Public Function EndSiparisIrsaliyeKaydet(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends one DataSet, dsTarih, and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisIrsaliyeTarihGuncelle", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisIrsaliyeTarihGuncelle(ByVal dsTarih As DataSet) As String
            ' The single argument dsTarih is a DataSet, not a Date.
            Dim results() As Object = Me.Invoke("SiparisIrsaliyeTarihGuncelle", New Object() {dsTarih})
            ' Index 0 is the SiparisIrsaliyeTarihGuncelleResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' dsTarih is the only operation argument.
        ''' </summary>
        Public Function BeginSiparisIrsaliyeTarihGuncelle(ByVal dsTarih As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same one-element array as the blocking call.
            Return Me.BeginInvoke("SiparisIrsaliyeTarihGuncelle", New Object() {dsTarih}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSiparisIrsaliyeTarihGuncelle.
        ''' </summary>
        Public Function EndSiparisIrsaliyeTarihGuncelle(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends strEvrakSeri and intEvrakNo and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisModulaIrsaliyeBirlestir", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisModulaIrsaliyeBirlestir(ByVal strEvrakSeri As String, ByVal intEvrakNo As Integer) As String
            ' strEvrakSeri and intEvrakNo are sent as given. The same pair is passed to
            ' PazarlamaSiparisKaydet together with bytCins and bytTip.
            Dim results() As Object = Me.Invoke("SiparisModulaIrsaliyeBirlestir", New Object() {strEvrakSeri, intEvrakNo})
            ' Index 0 is the SiparisModulaIrsaliyeBirlestirResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Two operation arguments, then callback and state.
        ''' </summary>
        Public Function BeginSiparisModulaIrsaliyeBirlestir(ByVal strEvrakSeri As String, ByVal intEvrakNo As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' strEvrakSeri at index 0, intEvrakNo at index 1.
            Return Me.BeginInvoke("SiparisModulaIrsaliyeBirlestir", New Object() {strEvrakSeri, intEvrakNo}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSiparisModulaIrsaliyeBirlestir.
        ''' </summary>
        Public Function EndSiparisModulaIrsaliyeBirlestir(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing passes through.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Sends dsIrs and dsDurum and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SiparisIrsaliyeBitir", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SiparisIrsaliyeBitir(ByVal dsIrs As DataSet, ByVal dsDurum As DataSet) As String
            ' dsIrs comes before dsDurum. Both are DataSets, so their order is not checked by
            ' type.
            Dim results() As Object = Me.Invoke("SiparisIrsaliyeBitir", New Object() {dsIrs, dsDurum})
            ' Index 0 is the SiparisIrsaliyeBitirResult value.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Two DataSets, then callback and state.
        ''' </summary>
        Public Function BeginSiparisIrsaliyeBitir(ByVal dsIrs As DataSet, ByVal dsDurum As DataSet, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' dsIrs at index 0, dsDurum at index 1.
            Return Me.BeginInvoke("SiparisIrsaliyeBitir", New Object() {dsIrs, dsDurum}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a call begun with BeginSiparisIrsaliyeBitir and returns its String.
        ''' </summary>
        Public Function EndSiparisIrsaliyeBitir(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing value is Nothing.
            Return CType(results(0),String)
        End Function
    End Class
    
End Namespace
