<%@ Page Language="C#" MasterPageFile="~/MasterF3.Master" AutoEventWireup="false" Inherits="_AdminF3" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <h3><asp:Label ID="Label1" runat="server" Text="ข้อมูลนักเรียน" /> <asp:Label ID="TableAct" runat="server" /></h3>
    <p>ระดับชั้น <asp:RadioButtonList ID="RadioButtonMO" runat="server" RepeatDirection="Horizontal" AutoPostBack="True">
           <asp:ListItem Value="3">ม.1</asp:ListItem>
           <asp:ListItem Value="4">ม.4</asp:ListItem>
       </asp:RadioButtonList>
       <asp:Label ID="Label7" runat="server" Text="เลขประชาชน" /> <asp:DropDownList ID="DropPIN" runat="server" AutoPostBack="True" />
       <asp:Button ID="ButtonMain" runat="server" Text="หน้าเจ้าหน้าที่" OnClick="ButtonMain_Click" /></p>
    <p>ค้นหาเลขประชาชน <asp:TextBox ID="TextPIN0" runat="server" /> <asp:Button ID="SearchPIN" runat="server" Text="ค้นหา" />
       ชื่อ <asp:TextBox ID="TextFirstName0" runat="server" /> นามสกุล <asp:TextBox ID="TextLastName0" runat="server" />
       <asp:Button ID="SearchName" runat="server" Text="ค้นหาชื่อ" /></p>
    <p><asp:Label ID="Label8" runat="server" Text="รหัส" /> <asp:TextBox ID="TextKey" runat="server" />
       <asp:Button ID="ButtonSave2" runat="server" Text="บันทึก" Enabled="False" />
       <asp:Button ID="ButtonCancel2" runat="server" Text="ยกเลิก" />
       <asp:Button ID="Button2" runat="server" Text="พิมพ์แบบบันทึกข้อมูล" /></p>

    <h4>นักเรียน</h4>
    <table>
        <tr><td>ID</td><td><asp:TextBox ID="tID" runat="server" ReadOnly="True" /></td>
            <td>ห้อง</td><td><asp:TextBox ID="nROOM" runat="server" />
                <ajaxToolkit:NumericUpDownExtender ID="nROOM_NumericUpDownExtender" runat="server" TargetControlID="nROOM" /></td>
            <td><asp:Label ID="Label9" runat="server" Text="เลขที่" /></td><td><asp:TextBox ID="nORDINAL" runat="server" />
                <ajaxToolkit:NumericUpDownExtender ID="nORDINAL_NumericUpDownExtender" runat="server" TargetControlID="nORDINAL" /></td>
            <td><asp:Button ID="MapToRoom" runat="server" Text="แผนที่บ้านนักเรียนในห้อง" /></td></tr>
        <tr><td>เลขประชาชน</td><td><asp:TextBox ID="TextPIN" runat="server" MaxLength="13" /></td>
            <td>วันเดือนปีเกิด</td><td><asp:TextBox ID="TextBirthDay" runat="server" /></td>
            <td colspan="3" rowspan="3"><asp:Image ID="StudImage" runat="server" /><br />
                ภาพถ่าย <asp:FileUpload ID="FileUpload1" runat="server" /> <asp:Button ID="Button1" runat="server" Text="ส่งภาพ" /></td></tr>
        <tr><td>ประเภท</td><td><asp:DropDownList ID="DropAdType" runat="server" /> <asp:Label ID="LblAdType" runat="server" /></td>
            <td>แผนการเรียน</td><td><asp:DropDownList ID="DropProgram" runat="server" /> <asp:Label ID="lblProgram" runat="server" /> <asp:Label ID="lblPrograms" runat="server" /></td></tr>
        <tr><td>วันมอบตัว</td><td><asp:DropDownList ID="DropComeInDay" runat="server" /> <asp:Label ID="lblComeInDay" runat="server" /></td>
            <td>คำนำหน้า</td><td><asp:DropDownList ID="DropPrefix" runat="server" /> <asp:Label ID="lblPrefix" runat="server" /></td></tr>
        <tr><td>ชื่อ</td><td><asp:TextBox ID="TextFirstName" runat="server" /></td>
            <td>นามสกุล</td><td><asp:TextBox ID="TextLastName" runat="server" /></td>
            <td>ชื่อเล่น</td><td><asp:TextBox ID="TextNICKNAME" runat="server" /></td></tr>
        <tr><td>คำนำหน้า (อังกฤษ)</td><td><asp:TextBox ID="TextEPREFIX" runat="server" /></td>
            <td>ชื่อ (อังกฤษ)</td><td><asp:TextBox ID="TextEFirstName" runat="server" /></td>
            <td>นามสกุล (อังกฤษ)</td><td><asp:TextBox ID="TextELastName" runat="server" /></td></tr>
        <tr><td>เพศ</td><td><asp:RadioButtonList ID="RadioButtonList1" runat="server" RepeatDirection="Horizontal">
                <asp:ListItem Value="1">ชาย</asp:ListItem>
                <asp:ListItem Value="2">หญิง</asp:ListItem>
            </asp:RadioButtonList> <asp:Label ID="lblSex" runat="server" /></td>
            <td>ศาสนา</td><td><asp:DropDownList ID="DropReligion" runat="server" /> <asp:Label ID="lblReligion" runat="server" /></td>
            <td>เชื้อชาติ</td><td><asp:DropDownList ID="DropRace" runat="server" /> <asp:Label ID="lblRace" runat="server" /></td></tr>
        <tr><td>สัญชาติ</td><td><asp:DropDownList ID="DropNationality" runat="server" /> <asp:Label ID="lblNationality" runat="server" /></td>
            <td>น้ำหนัก (กก.)</td><td><asp:TextBox ID="NumbWeight" runat="server" /></td>
            <td>ส่วนสูง (ซม.)</td><td><asp:TextBox ID="NumbHeight" runat="server" /></td></tr>
        <tr><td>หมู่โลหิต</td><td><asp:DropDownList ID="DropBlood" runat="server" /></td>
            <td>ความพิการ</td><td><asp:DropDownList ID="DropCRIPPLE" runat="server" /> <asp:Label ID="lblCRIPPLE" runat="server" /></td>
            <td>ความสามารถพิเศษ</td><td><asp:DropDownList ID="DropTalent" runat="server" /> <asp:Label ID="lblTalent" runat="server" />
                <asp:TextBox ID="TextTalent" runat="server" /></td></tr>
        <tr><td>โทรศัพท์มือถือ</td><td><asp:TextBox ID="TextMobile" runat="server" /></td>
            <td>อีเมล</td><td><asp:TextBox ID="TextE_Mail" runat="server" /></td>
            <td><asp:TextBox ID="TextBox1" runat="server" /></td><td><asp:TextBox ID="TextBox2" runat="server" /></td></tr>
        <tr><td>จบจากโรงเรียน</td><td><asp:TextBox ID="TextSCH_NAME" runat="server" /></td>
            <td>ตำบล</td><td><asp:TextBox ID="TextSCH_Tumbol" runat="server" /></td>
            <td>อำเภอ</td><td><asp:TextBox ID="TextSCH_Amphur" runat="server" /></td></tr>
        <tr><td>จังหวัด</td><td><asp:TextBox ID="TextSCH_Province" runat="server" /></td>
            <td>ปีการศึกษาที่จบ (4 หลัก)</td><td><asp:TextBox ID="TextExEDBE" runat="server" MaxLength="4" /></td>
            <td>เลขที่สมัคร</td><td><asp:TextBox ID="Admit_Counter" runat="server" /></td></tr>
        <tr><td>วันสมัคร</td><td><asp:TextBox ID="AdDATE" runat="server" /></td>
            <td>วันปรับปรุง</td><td><asp:TextBox ID="TextAd_Date" runat="server" /></td>
            <td colspan="2"><asp:Label ID="Admit_Reform_Status" runat="server" /> <asp:Label ID="ClientIP" runat="server" />
                <asp:Label ID="S1" runat="server" /> <asp:Label ID="S2" runat="server" /></td></tr>
    </table>

    <h4><asp:Label ID="Label2" runat="server" Text="ที่อยู่ตามทะเบียนบ้าน" /></h4>
    <table>
        <tr><td>รหัสประจำบ้าน (11 หลัก)</td><td><asp:TextBox ID="TextHome_ID" runat="server" MaxLength="11" /></td>
            <td>ชื่อบ้าน</td><td><asp:TextBox ID="TextP_HOME" runat="server" /></td>
            <td>หมู่บ้าน</td><td><asp:TextBox ID="TextP_VILLAGE" runat="server" /></td></tr>
        <tr><td>ลักษณะบ้าน</td><td><asp:DropDownList ID="DropHouseCode" runat="server" /> <asp:Label ID="lblHouseCode" runat="server" /></td>
            <td>บ้านเลขที่</td><td><asp:TextBox ID="TextP_NO" runat="server" /></td>
            <td>หมู่ที่</td><td><asp:TextBox ID="TextP_GROUP" runat="server" /></td></tr>
        <tr><td>ซอย</td><td><asp:TextBox ID="TextSoi" runat="server" /></td>
            <td>ถนน</td><td><asp:TextBox ID="TextStreet" runat="server" /></td>
            <td>ตำบล</td><td><asp:TextBox ID="TextP_TUMBOL" runat="server" />
                <asp:Button ID="MapToTumbol" runat="server" Text="แผนที่บ้านนักเรียนในตำบล" /></td></tr>
        <tr><td>อำเภอ</td><td><asp:TextBox ID="TextP_AMPHUR" runat="server" /></td>
            <td>จังหวัด</td><td><asp:TextBox ID="TextP_PROVINC" runat="server" /></td>
            <td>รหัสไปรษณีย์</td><td><asp:TextBox ID="TextP_ZIP" runat="server" /></td></tr>
        <tr><td>โทรศัพท์บ้าน</td><td><asp:TextBox ID="TextP_PHONE" runat="server" /></td>
            <td>เขตบริการ</td><td><asp:RadioButtonList ID="RadioButtonList2" runat="server" RepeatDirection="Horizontal">
                <asp:ListItem Value="1">อยู่ในเขตบริการ</asp:ListItem>
                <asp:ListItem Value="2">นอกเขตบริการ</asp:ListItem>
            </asp:RadioButtonList> <asp:Label ID="lblAdservice" runat="server" /></td>
            <td>ละติจูด / ลองจิจูด</td><td><asp:TextBox ID="TextLatitude" runat="server" /> <asp:TextBox ID="TextLongitude" runat="server" />
                <asp:Button ID="MapToHome" runat="server" Text="แผนที่บ้าน" /></td></tr>
        <tr><td>ระยะทางบ้าน-โรงเรียน (กม.)</td><td><asp:TextBox ID="NumbS_HM_FAR" runat="server" /></td>
            <td>เดินทางโดย</td><td><asp:DropDownList ID="DropTRAVELBY" runat="server" /> <asp:Label ID="lblTRAVELBY" runat="server" /></td>
            <td>ค่าเดินทาง (บาท) / เวลา (นาที)</td><td><asp:TextBox ID="NumbS_HM_TravelFee" runat="server" /> <asp:TextBox ID="NumbS_HM_TravelTime" runat="server" /></td></tr>
        <tr><td>พี่น้องในบ้าน / ในโรงเรียน</td><td><asp:TextBox ID="NumbHome_Related" runat="server" /> <asp:TextBox ID="NumbSchool_Related" runat="server" /></td>
            <td>NA</td><td><asp:RadioButtonList ID="RadioButtonGoHome" runat="server" RepeatDirection="Horizontal">
                <asp:ListItem Value="1">1</asp:ListItem>
                <asp:ListItem Value="2">2</asp:ListItem>
            </asp:RadioButtonList></td>
            <td></td><td></td></tr>
        <tr><td>สถานที่เกิด ตำบล</td><td><asp:TextBox ID="TextBTambol" runat="server" /></td>
            <td>อำเภอ</td><td><asp:TextBox ID="TextBAmphur" runat="server" /></td>
            <td>จังหวัด / โรงพยาบาล</td><td><asp:TextBox ID="TextBProvince" runat="server" /> <asp:TextBox ID="TextBHospital" runat="server" /></td></tr>
    </table>

    <h4>บิดา มารดา ผู้ปกครอง</h4>
    <table>
        <tr><td></td><td><asp:Label ID="Label3" runat="server" Text="บิดา" /></td><td><asp:Label ID="Label4" runat="server" Text="มารดา" /></td></tr>
        <tr><td>เลขประชาชน</td><td><asp:TextBox ID="TextF_PIN" runat="server" MaxLength="13" /></td><td><asp:TextBox ID="TextM_PIN" runat="server" MaxLength="13" /></td></tr>
        <tr><td>ชื่อ-สกุล</td><td><asp:TextBox ID="TextF_NAME" runat="server" /></td><td><asp:TextBox ID="TextM_NAME" runat="server" /></td></tr>
        <tr><td>อาชีพ</td><td><asp:DropDownList ID="DropF_Occupation" runat="server" /> <asp:Label ID="lblF_Occupation" runat="server" /></td>
            <td><asp:DropDownList ID="DropM_Occupation" runat="server" /> <asp:Label ID="lblM_Occupation" runat="server" /></td></tr>
        <tr><td>รายได้ (บาท/ปี)</td><td><asp:TextBox ID="NumbF_EARN" runat="server" /></td><td><asp:TextBox ID="NumbM_EARN" runat="server" /></td></tr>
        <tr><td>โทรศัพท์มือถือ</td><td><asp:TextBox ID="TextF_MOBILE" runat="server" /></td><td><asp:TextBox ID="TextM_MOBILE" runat="server" /></td></tr>
        <tr><td>ความพิการ</td><td><asp:DropDownList ID="DropF_CRIPPLE" runat="server" /> <asp:Label ID="lblF_CRIPPLE" runat="server" /></td>
            <td><asp:DropDownList ID="DropM_CRIPPLE" runat="server" /> <asp:Label ID="lblM_CRIPPLE" runat="server" /></td></tr>
        <tr><td>สถานภาพบิดามารดา</td><td colspan="2"><asp:DropDownList ID="DropFM_Status" runat="server" /> <asp:Label ID="lblFM_Status" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label5" runat="server" Text="ผู้ปกครอง" /></td><td colspan="2"><asp:RadioButtonList ID="RadioRelative" runat="server" RepeatDirection="Horizontal" AutoPostBack="True">
                <asp:ListItem Value="1">บิดา</asp:ListItem>
                <asp:ListItem Value="2">มารดา</asp:ListItem>
                <asp:ListItem Value="3">อื่นๆ</asp:ListItem>
            </asp:RadioButtonList> <asp:Label ID="lblRelative" runat="server" /></td></tr>
        <tr><td>ความเกี่ยวข้อง</td><td colspan="2"><asp:DropDownList ID="DropA_Relation" runat="server" /> <asp:Label ID="lblA_Relation" runat="server" /></td></tr>
        <tr><td>เลขประชาชน / ชื่อ-สกุล</td><td><asp:TextBox ID="TextA_PIN" runat="server" MaxLength="13" /></td><td><asp:TextBox ID="TextA_NAME" runat="server" /></td></tr>
        <tr><td>อาชีพ / รายได้ (บาท/ปี)</td><td><asp:DropDownList ID="DropA_Occupation" runat="server" /> <asp:Label ID="lblA_Occupation" runat="server" /></td><td><asp:TextBox ID="NumbA_EARN" runat="server" /></td></tr>
        <tr><td>โทรศัพท์มือถือ / ความพิการ</td><td><asp:TextBox ID="TextA_MOBILE" runat="server" /></td>
            <td><asp:DropDownList ID="DropA_CRIPPLE" runat="server" /> <asp:Label ID="lblA_CRIPPLE" runat="server" /></td></tr>
    </table>

    <h4><asp:Label ID="Label6" runat="server" Text="เอกสารหลักฐาน (ภาพ jpg)" /></h4>
    <table>
        <tr><td><asp:Label ID="lblUpload1" runat="server" /><br /><asp:ImageButton ID="ImageButton1" runat="server" Width="120" /><br />
                <asp:FileUpload ID="docUpload1" runat="server" /> <asp:Button ID="btnUpload1" runat="server" Text="ส่งภาพ" /></td>
            <td><asp:Label ID="lblUpload2" runat="server" /><br /><asp:ImageButton ID="ImageButton2" runat="server" Width="120" /><br />
                <asp:FileUpload ID="docUpload2" runat="server" /> <asp:Button ID="btnUpload2" runat="server" Text="ส่งภาพ" /></td>
            <td><asp:Label ID="lblUpload3" runat="server" /><br /><asp:ImageButton ID="ImageButton3" runat="server" Width="120" /><br />
                <asp:FileUpload ID="docUpload3" runat="server" /> <asp:Button ID="btnUpload3" runat="server" Text="ส่งภาพ" /></td></tr>
        <tr><td><asp:Label ID="lblUpload4" runat="server" /><br /><asp:ImageButton ID="ImageButton4" runat="server" Width="120" /><br />
                <asp:FileUpload ID="docUpload4" runat="server" /> <asp:Button ID="btnUpload4" runat="server" Text="ส่งภาพ" OnClick="btnUpload4_Click" /></td>
            <td><asp:Label ID="lblUpload5" runat="server" /><br /><asp:ImageButton ID="ImageButton5" runat="server" Width="120" /><br />
                <asp:FileUpload ID="docUpload5" runat="server" /> <asp:Button ID="btnUpload5" runat="server" Text="ส่งภาพ" OnClick="btnUpload5_Click" /></td>
            <td><asp:Label ID="lblUpload6" runat="server" /><br /><asp:ImageButton ID="ImageButton6" runat="server" Width="120" /><br />
                <asp:FileUpload ID="docUpload6" runat="server" /> <asp:Button ID="btnUpload6" runat="server" Text="ส่งภาพ" OnClick="btnUpload6_Click" /></td></tr>
        <tr><td><asp:Label ID="lblUpload7" runat="server" /><br /><asp:ImageButton ID="ImageButton7" runat="server" Width="120" /><br />
                <asp:FileUpload ID="docUpload7" runat="server" /> <asp:Button ID="btnUpload7" runat="server" Text="ส่งภาพ" OnClick="btnUpload7_Click" /></td>
            <td><asp:Label ID="lblUpload8" runat="server" /><br /><asp:ImageButton ID="ImageButton8" runat="server" Width="120" /><br />
                <asp:FileUpload ID="docUpload8" runat="server" /> <asp:Button ID="btnUpload8" runat="server" Text="ส่งภาพ" OnClick="btnUpload8_Click" /></td>
            <td><asp:Label ID="lblUpload9" runat="server" /><br /><asp:ImageButton ID="ImageButton9" runat="server" Width="120" /><br />
                <asp:FileUpload ID="docUpload9" runat="server" /> <asp:Button ID="btnUpload9" runat="server" Text="ส่งภาพ" OnClick="btnUpload9_Click" /></td></tr>
    </table>

    <p><asp:Label ID="L75" runat="server" /> <asp:Label ID="L76" runat="server" /> <asp:Label ID="L77" runat="server" /> <asp:Label ID="L78" runat="server" /></p>
    <p><asp:Button ID="ButtonSave" runat="server" Text="บันทึก" Enabled="False" />
       <asp:Button ID="ButtonCancel" runat="server" Text="ยกเลิก" /></p>
</asp:Content>
