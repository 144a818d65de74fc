Imports System.Runtime.Serialization

''' <summary>
''' The tracking service's answer to WebRequest_ID. status 100 is success; hrefID holds one tracked address per
''' submitted link, in order; crm the addresses to copy; emailPixel the open-tracking image.
''' </summary>
<DataContract()>
Public Class WebResponse_ID

    <DataMember()> Public status As Integer
    <DataMember()> Public upgrade_level As Integer
    <DataMember()> Public msg As String
    <DataMember()> Public level As String
    <DataMember()> Public verbiage As String
    <DataMember()> Public base_url As String
    <DataMember()> Public crm As List(Of String)
    <DataMember()> Public hrefID As List(Of String)
    <DataMember()> Public emailPixel As String

End Class
