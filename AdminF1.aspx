<%@ Page Language="C#" MasterPageFile="~/MasterF1.Master" AutoEventWireup="false" Inherits="_AdminF1" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <asp:HiddenField ID="XMO" runat="server" />
    <asp:HiddenField ID="XType" runat="server" />
    <asp:HiddenField ID="XProgram" runat="server" />
    <h3>ตรวจใบสมัคร <asp:Label ID="TableAct" runat="server" /></h3>
    <p><asp:Label ID="Label1" runat="server" Text="ระดับชั้น" />
       <asp:RadioButtonList ID="RadioButtonMO" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow" AutoPostBack="True">
           <asp:ListItem Value="3">ม.1</asp:ListItem>
           <asp:ListItem Value="4">ม.4</asp:ListItem>
       </asp:RadioButtonList>
       <asp:CheckBox ID="CheckCutOut" runat="server" Text="ไม่แสดงผู้สมัครเสร็จแล้ว (PassX 5)" AutoPostBack="True" /></p>
    <p><asp:Label ID="Label7" runat="server" Text="เลขประชาชน" /> <asp:DropDownList ID="DropPINA" runat="server" AutoPostBack="True" Enabled="False" />
       <asp:Label ID="Label8" runat="server" Text="ตามลำดับสมัคร" /> <asp:DropDownList ID="DropPINB" runat="server" AutoPostBack="True" Enabled="False" />
       <asp:Label ID="Label100" runat="server" Text="ยืนยันแล้ว" /> <asp:DropDownList ID="DropPINX" runat="server" AutoPostBack="True" Enabled="False" />
       <asp:Label ID="Label101" runat="server" Text="ยืนยันแล้ว รอตรวจเอกสาร" /> <asp:DropDownList ID="DropPINY" runat="server" AutoPostBack="True" Enabled="False" /></p>
    <p>ค้นหาเลขประชาชน <asp:TextBox ID="TextPIN0" runat="server" MaxLength="13" /> <asp:Button ID="SearchPIN" runat="server" Text="ค้นหา" Enabled="False" />
       ชื่อ <asp:TextBox ID="TextFirstName0" runat="server" /> นามสกุล <asp:TextBox ID="TextLastName0" runat="server" /> <asp:Button ID="SearchName" runat="server" Text="ค้นหา" Enabled="False" />
       <asp:TextBox ID="TextKey" runat="server" Visible="False" /></p>
    <p><asp:Button ID="ButtonSave2" runat="server" Text="บันทึกใบสมัคร" Enabled="False" OnClick="ButtonSave_Click" />
       <asp:Button ID="ButtonCancel2" runat="server" Text="ยกเลิก" OnClick="ButtonCancel_Click" />
       <asp:Button ID="ButtonMain" runat="server" Text="กลับหน้าเจ้าหน้าที่" OnClick="ButtonMain_Click" />
       <asp:Label ID="LabelVisible" runat="server" /></p>
    <ajaxToolkit:AlwaysVisibleControlExtender ID="AlwaysVisibleControlExtender1" runat="server" TargetControlID="ButtonSave2" />
    <ajaxToolkit:ConfirmButtonExtender ID="ConfirmButtonExtender2" runat="server" TargetControlID="ButtonSave2" ConfirmText="บันทึกใบสมัคร ?" />

    <h4>ผู้สมัคร</h4>
    <table>
        <tr><td>เลขประชาชน</td><td><asp:TextBox ID="TextPIN" runat="server" MaxLength="13" /> วันเดือนปีเกิด <asp:TextBox ID="TextBirthDay" runat="server" /></td>
            <td rowspan="4"><asp:Image ID="StudImage" runat="server" Width="120" /><br />
                <asp:FileUpload ID="FileUpload1" runat="server" /> <asp:Button ID="Button1" runat="server" Text="ส่งรูปถ่าย" />
                <asp:TextBox ID="TextBox1" runat="server" Visible="False" /><asp:TextBox ID="TextBox2" runat="server" Visible="False" /></td></tr>
        <tr><td>ประเภทการคัดเลือก</td><td><asp:DropDownList ID="DropAdType" runat="server" /> <asp:Label ID="LblAdType" runat="server" />
            แผนการเรียน <asp:DropDownList ID="DropProgram" runat="server" /> <asp:Label ID="lblProgram" runat="server" /> <asp:Label ID="lblPrograms" runat="server" /></td></tr>
        <tr><td>วันมอบตัว</td><td><asp:DropDownList ID="DropComeInDay" runat="server" /> <asp:Label ID="lblComeInDay" runat="server" /></td></tr>
        <tr><td>คำนำหน้า ชื่อ นามสกุล</td><td><asp:DropDownList ID="DropPrefix" runat="server" /> <asp:Label ID="lblPrefix" runat="server" />
            <asp:TextBox ID="TextFirstName" runat="server" /> <asp:TextBox ID="TextLastName" runat="server" /> ชื่อเล่น <asp:TextBox ID="TextNICKNAME" runat="server" /></td></tr>
        <tr><td>ชื่ออังกฤษ</td><td colspan="2"><asp:TextBox ID="TextEPREFIX" runat="server" /> <asp:TextBox ID="TextEFirstName" runat="server" /> <asp:TextBox ID="TextELastName" runat="server" /></td></tr>
        <tr><td>เพศ</td><td colspan="2"><asp:RadioButtonList ID="RadioButtonList1" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow">
                <asp:ListItem Value="1">ชาย</asp:ListItem>
                <asp:ListItem Value="2">หญิง</asp:ListItem>
            </asp:RadioButtonList> <asp:Label ID="lblSex" runat="server" /></td></tr>
        <tr><td>ศาสนา เชื้อชาติ สัญชาติ</td><td colspan="2"><asp:DropDownList ID="DropReligion" runat="server" /> <asp:Label ID="lblReligion" runat="server" />
            <asp:DropDownList ID="DropRace" runat="server" /> <asp:Label ID="lblRace" runat="server" />
            <asp:DropDownList ID="DropNationality" runat="server" /> <asp:Label ID="lblNationality" runat="server" /></td></tr>
        <tr><td>น้ำหนัก (กก.) ส่วนสูง (ซม.)</td><td colspan="2"><asp:TextBox ID="NumbWeight" runat="server" /> <asp:TextBox ID="NumbHeight" runat="server" />
            หมู่โลหิต <asp:DropDownList ID="DropBlood" runat="server" />
            ความพิการ <asp:DropDownList ID="DropCRIPPLE" runat="server" /> <asp:Label ID="lblCRIPPLE" runat="server" /></td></tr>
        <tr><td>ความสามารถพิเศษ</td><td colspan="2"><asp:DropDownList ID="DropTalent" runat="server" /> <asp:Label ID="lblTalent" runat="server" /> <asp:TextBox ID="TextTalent" runat="server" /></td></tr>
        <tr><td>มือถือ อีเมล</td><td colspan="2"><asp:TextBox ID="TextMobile" runat="server" /> <asp:TextBox ID="TextE_Mail" runat="server" /></td></tr>
        <tr><td>จบจากโรงเรียน</td><td colspan="2"><asp:TextBox ID="TextSCH_NAME" runat="server" /> ตำบล <asp:TextBox ID="TextSCH_Tumbol" runat="server" />
            อำเภอ <asp:TextBox ID="TextSCH_Amphur" runat="server" /> จังหวัด <asp:TextBox ID="TextSCH_Province" runat="server" />
            ปีการศึกษา <asp:TextBox ID="TextExEDBE" runat="server" MaxLength="4" /></td></tr>
        <tr><td>เลขที่ใบสมัคร</td><td colspan="2"><asp:TextBox ID="Admit_Counter" runat="server" ReadOnly="True" /> วันที่สมัคร <asp:TextBox ID="AdDATE" runat="server" ReadOnly="True" />
            สถานะปรับปรุง <asp:Label ID="Admit_Reform_Status" runat="server" /></td></tr>
    </table>

    <h4><asp:Label ID="Label2" runat="server" Text="ที่อยู่ตามทะเบียนบ้าน" /></h4>
    <table>
        <tr><td>รหัสประจำบ้าน</td><td><asp:TextBox ID="TextHome_ID" runat="server" MaxLength="11" /> ชื่อบ้าน <asp:TextBox ID="TextP_HOME" runat="server" />
            หมู่บ้าน <asp:TextBox ID="TextP_VILLAGE" runat="server" /> ลักษณะบ้าน <asp:DropDownList ID="DropHouseCode" runat="server" /> <asp:Label ID="lblHouseCode" runat="server" /></td></tr>
        <tr><td>เลขที่ หมู่ ซอย ถนน</td><td><asp:TextBox ID="TextP_NO" runat="server" /> <asp:TextBox ID="TextP_GROUP" runat="server" /> <asp:TextBox ID="TextSoi" runat="server" /> <asp:TextBox ID="TextStreet" runat="server" /></td></tr>
        <tr><td>ตำบล อำเภอ จังหวัด</td><td><asp:TextBox ID="TextP_TUMBOL" runat="server" /> <asp:TextBox ID="TextP_AMPHUR" runat="server" /> <asp:TextBox ID="TextP_PROVINC" runat="server" />
            รหัสไปรษณีย์ <asp:TextBox ID="TextP_ZIP" runat="server" /> โทรศัพท์ <asp:TextBox ID="TextP_PHONE" runat="server" /></td></tr>
        <tr><td>เขตบริการ</td><td><asp:RadioButtonList ID="RadioButtonList2" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow">
                <asp:ListItem Value="1">อยู่ในเขตบริการ</asp:ListItem>
                <asp:ListItem Value="2">นอกเขตบริการ</asp:ListItem>
            </asp:RadioButtonList> <asp:Label ID="lblAdservice" runat="server" /></td></tr>
        <tr><td>พิกัดบ้าน (ละติจูด ลองจิจูด)</td><td><asp:TextBox ID="TextLatitude" runat="server" /> <asp:TextBox ID="TextLongitude" runat="server" /> <asp:Button ID="MapToHome" runat="server" Text="แผนที่บ้าน" /></td></tr>
        <tr><td>ระยะทาง (กม.) การเดินทาง</td><td><asp:TextBox ID="NumbS_HM_FAR" runat="server" /> <asp:DropDownList ID="DropTRAVELBY" runat="server" /> <asp:Label ID="lblTRAVELBY" runat="server" />
            ค่าเดินทาง (บาท) <asp:TextBox ID="NumbS_HM_TravelFee" runat="server" /> เวลา (นาที) <asp:TextBox ID="NumbS_HM_TravelTime" runat="server" /></td></tr>
        <tr><td>พี่น้องในบ้าน ในโรงเรียน</td><td><asp:TextBox ID="NumbHome_Related" runat="server" /> <asp:TextBox ID="NumbSchool_Related" runat="server" /></td></tr>
    </table>

    <h4><asp:Label ID="Label3" runat="server" Text="สถานที่เกิด" /></h4>
    <p>ตำบล <asp:TextBox ID="TextBTambol" runat="server" /> อำเภอ <asp:TextBox ID="TextBAmphur" runat="server" />
       จังหวัด <asp:TextBox ID="TextBProvince" runat="server" /> โรงพยาบาล <asp:TextBox ID="TextBHospital" runat="server" /></p>

    <h4><asp:Label ID="Label4" runat="server" Text="บิดา มารดา" /></h4>
    <table>
        <tr><td>บิดา</td><td>เลขประชาชน <asp:TextBox ID="TextF_PIN" runat="server" MaxLength="13" /> ชื่อ-สกุล <asp:TextBox ID="TextF_NAME" runat="server" />
            อาชีพ <asp:DropDownList ID="DropF_Occupation" runat="server" /> <asp:Label ID="lblF_Occupation" runat="server" /> รายได้ <asp:TextBox ID="NumbF_EARN" runat="server" />
            มือถือ <asp:TextBox ID="TextF_MOBILE" runat="server" /> ความพิการ <asp:DropDownList ID="DropF_CRIPPLE" runat="server" /> <asp:Label ID="lblF_CRIPPLE" runat="server" /></td></tr>
        <tr><td>มารดา</td><td>เลขประชาชน <asp:TextBox ID="TextM_PIN" runat="server" MaxLength="13" /> ชื่อ-สกุล <asp:TextBox ID="TextM_NAME" runat="server" />
            อาชีพ <asp:DropDownList ID="DropM_Occupation" runat="server" /> <asp:Label ID="lblM_Occupation" runat="server" /> รายได้ <asp:TextBox ID="NumbM_EARN" runat="server" />
            มือถือ <asp:TextBox ID="TextM_MOBILE" runat="server" /> ความพิการ <asp:DropDownList ID="DropM_CRIPPLE" runat="server" /> <asp:Label ID="lblM_CRIPPLE" runat="server" /></td></tr>
        <tr><td>สถานภาพบิดามารดา</td><td><asp:DropDownList ID="DropFM_Status" runat="server" /> <asp:Label ID="lblFM_Status" runat="server" /></td></tr>
    </table>

    <h4><asp:Label ID="Label5" runat="server" Text="ผู้ปกครอง" /></h4>
    <table>
        <tr><td>ผู้ปกครองคือ</td><td><asp:RadioButtonList ID="RadioRelative" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow" AutoPostBack="True" OnSelectedIndexChanged="RadioRelative_SelectedIndexChanged">
                <asp:ListItem Value="1">บิดา</asp:ListItem>
                <asp:ListItem Value="2">มารดา</asp:ListItem>
                <asp:ListItem Value="3">อื่นๆ</asp:ListItem>
            </asp:RadioButtonList> <asp:Label ID="lblRelative" runat="server" />
            ความเกี่ยวข้อง <asp:DropDownList ID="DropA_Relation" runat="server" /> <asp:Label ID="lblA_Relation" runat="server" /></td></tr>
        <tr><td>ผู้ปกครอง</td><td>เลขประชาชน <asp:TextBox ID="TextA_PIN" runat="server" MaxLength="13" /> ชื่อ-สกุล <asp:TextBox ID="TextA_NAME" runat="server" />
            อาชีพ <asp:DropDownList ID="DropA_Occupation" runat="server" /> <asp:Label ID="lblA_Occupation" runat="server" /> รายได้ <asp:TextBox ID="NumbA_EARN" runat="server" />
            มือถือ <asp:TextBox ID="TextA_MOBILE" runat="server" /> ความพิการ <asp:DropDownList ID="DropA_CRIPPLE" runat="server" /> <asp:Label ID="lblA_CRIPPLE" runat="server" /></td></tr>
    </table>

    <h4>สถานะการสมัคร</h4>
    <p>จุดสมัคร <asp:DropDownList ID="DDLPassX" runat="server">
           <asp:ListItem Value="0">0 รอสมัครจริง</asp:ListItem>
           <asp:ListItem Value="1">1 จุด 1 [Scan]</asp:ListItem>
           <asp:ListItem Value="2">2 จุด 2</asp:ListItem>
           <asp:ListItem Value="3">3 จุด 3</asp:ListItem>
           <asp:ListItem Value="4">4 จุด 4</asp:ListItem>
           <asp:ListItem Value="5">5 สมัครเสร็จ</asp:ListItem>
       </asp:DropDownList> <asp:Label ID="LblPassX" runat="server" /> <asp:Label ID="S1" runat="server" /> <asp:Label ID="S2" runat="server" />
       ปรับปรุงใบสมัคร <asp:DropDownList ID="DDLReForm" runat="server">
           <asp:ListItem Value="0">0 ยังไม่ปรับปรุง</asp:ListItem>
           <asp:ListItem Value="1">1 ปรับปรุงแล้ว</asp:ListItem>
       </asp:DropDownList> <asp:Label ID="LblReform" runat="server" />
       <asp:Button ID="ButtonSaveX" runat="server" Text="บันทึกสถานะ" /></p>
    <p>วันที่ปรับปรุง <asp:TextBox ID="TextAd_Date" runat="server" ReadOnly="True" /> <asp:Label ID="L77" runat="server" />
       <asp:Label ID="L75" runat="server" /> <asp:Label ID="L76" runat="server" /> <asp:Label ID="L78" runat="server" /> IP <asp:Label ID="ClientIP" runat="server" /></p>
    <p><asp:Button ID="ButtonSave" runat="server" Text="บันทึกใบสมัคร" Enabled="False" />
       <asp:Button ID="ButtonCancel" runat="server" Text="ยกเลิก" OnClick="ButtonCancel_Click" />
       <asp:Button ID="Button2" runat="server" Text="พิมพ์ใบสมัคร" /></p>
    <ajaxToolkit:ConfirmButtonExtender ID="ConfirmButtonExtender1" runat="server" TargetControlID="ButtonSave" ConfirmText="บันทึกใบสมัคร ?" />

    <h4><asp:Label ID="Label6" runat="server" Text="เอกสารหลักฐาน" /> <asp:Label ID="LblDocCheck" runat="server" /></h4>
    <table>
        <tr><td>1. <asp:Label ID="lblUpload1" runat="server" /></td>
            <td><asp:ImageButton ID="ImageButton1" runat="server" Width="80" OnClick="ImageButton1_Click" /></td>
            <td><asp:FileUpload ID="docUpload1" runat="server" /> <asp:Button ID="btnUpload1" runat="server" Text="ส่งภาพ" /></td>
            <td><asp:RadioButtonList ID="RadioButtonPict1" runat="server" RepeatDirection="Horizontal"><asp:ListItem>ผ่าน</asp:ListItem><asp:ListItem>ไม่ผ่าน</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><td>2. <asp:Label ID="lblUpload2" runat="server" /></td>
            <td><asp:ImageButton ID="ImageButton2" runat="server" Width="80" OnClick="ImageButton2_Click" /></td>
            <td><asp:FileUpload ID="docUpload2" runat="server" /> <asp:Button ID="btnUpload2" runat="server" Text="ส่งภาพ" OnClick="btnUpload2_Click" /></td>
            <td><asp:RadioButtonList ID="RadioButtonPict2" runat="server" RepeatDirection="Horizontal"><asp:ListItem>ผ่าน</asp:ListItem><asp:ListItem>ไม่ผ่าน</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><td>3. <asp:Label ID="lblUpload3" runat="server" /></td>
            <td><asp:ImageButton ID="ImageButton3" runat="server" Width="80" OnClick="ImageButton3_Click" /></td>
            <td><asp:FileUpload ID="docUpload3" runat="server" /> <asp:Button ID="btnUpload3" runat="server" Text="ส่งภาพ" OnClick="btnUpload3_Click" /></td>
            <td><asp:RadioButtonList ID="RadioButtonPict3" runat="server" RepeatDirection="Horizontal"><asp:ListItem>ผ่าน</asp:ListItem><asp:ListItem>ไม่ผ่าน</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><td>4. <asp:Label ID="lblUpload4" runat="server" /></td>
            <td><asp:ImageButton ID="ImageButton4" runat="server" Width="80" OnClick="ImageButton4_Click" /></td>
            <td><asp:FileUpload ID="docUpload4" runat="server" /> <asp:Button ID="btnUpload4" runat="server" Text="ส่งภาพ" OnClick="btnUpload4_Click" /></td>
            <td><asp:RadioButtonList ID="RadioButtonPict4" runat="server" RepeatDirection="Horizontal"><asp:ListItem>ผ่าน</asp:ListItem><asp:ListItem>ไม่ผ่าน</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><td>5. <asp:Label ID="lblUpload5" runat="server" /></td>
            <td><asp:ImageButton ID="ImageButton5" runat="server" Width="80" OnClick="ImageButton5_Click" /></td>
            <td><asp:FileUpload ID="docUpload5" runat="server" /> <asp:Button ID="btnUpload5" runat="server" Text="ส่งภาพ" OnClick="btnUpload5_Click" /></td>
            <td><asp:RadioButtonList ID="RadioButtonPict5" runat="server" RepeatDirection="Horizontal"><asp:ListItem>ผ่าน</asp:ListItem><asp:ListItem>ไม่ผ่าน</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><td>6. <asp:Label ID="lblUpload6" runat="server" /></td>
            <td><asp:ImageButton ID="ImageButton6" runat="server" Width="80" OnClick="ImageButton6_Click" /></td>
            <td><asp:FileUpload ID="docUpload6" runat="server" /> <asp:Button ID="btnUpload6" runat="server" Text="ส่งภาพ" OnClick="btnUpload6_Click" /></td>
            <td><asp:RadioButtonList ID="RadioButtonPict6" runat="server" RepeatDirection="Horizontal"><asp:ListItem>ผ่าน</asp:ListItem><asp:ListItem>ไม่ผ่าน</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><td>7. <asp:Label ID="lblUpload7" runat="server" /></td>
            <td><asp:ImageButton ID="ImageButton7" runat="server" Width="80" OnClick="ImageButton7_Click" /></td>
            <td><asp:FileUpload ID="docUpload7" runat="server" /> <asp:Button ID="btnUpload7" runat="server" Text="ส่งภาพ" OnClick="btnUpload7_Click" /></td>
            <td><asp:RadioButtonList ID="RadioButtonPict7" runat="server" RepeatDirection="Horizontal"><asp:ListItem>ผ่าน</asp:ListItem><asp:ListItem>ไม่ผ่าน</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><td>8. <asp:Label ID="lblUpload8" runat="server" /></td>
            <td><asp:ImageButton ID="ImageButton8" runat="server" Width="80" OnClick="ImageButton8_Click" /></td>
            <td><asp:FileUpload ID="docUpload8" runat="server" /> <asp:Button ID="btnUpload8" runat="server" Text="ส่งภาพ" OnClick="btnUpload8_Click" /></td>
            <td><asp:RadioButtonList ID="RadioButtonPict8" runat="server" RepeatDirection="Horizontal"><asp:ListItem>ผ่าน</asp:ListItem><asp:ListItem>ไม่ผ่าน</asp:ListItem></asp:RadioButtonList></td></tr>
        <tr><td>9. <asp:Label ID="lblUpload9" runat="server" /></td>
            <td><asp:ImageButton ID="ImageButton9" runat="server" Width="80" OnClick="ImageButton9_Click" /></td>
            <td><asp:FileUpload ID="docUpload9" runat="server" /> <asp:Button ID="btnUpload9" runat="server" Text="ส่งภาพ" OnClick="btnUpload9_Click" /></td>
            <td><asp:RadioButtonList ID="RadioButtonPict9" runat="server" RepeatDirection="Horizontal"><asp:ListItem>ผ่าน</asp:ListItem><asp:ListItem>ไม่ผ่าน</asp:ListItem></asp:RadioButtonList></td></tr>
    </table>
    <p><asp:Label ID="Label10" runat="server" Text="ยืนยันการสมัคร" /> <asp:CheckBox ID="CheckBox99" runat="server" Enabled="False" /> <asp:Label ID="LabelXY" runat="server" />
       ตรวจล่าสุด <asp:Label ID="Label99" runat="server" /></p>
    <p><asp:Button ID="ButtonConfirm" runat="server" Text="เอกสารผ่าน" OnClick="ButtonConfirm_Click" />
       <asp:Button ID="ButtonNoConfirm" runat="server" Text="เอกสารไม่ผ่าน" OnClick="ButtonNoConfirm_Click" /></p>

    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownWeight" runat="server" TargetControlID="NumbWeight" />
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownHeight" runat="server" TargetControlID="NumbHeight" />
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownFAR" runat="server" TargetControlID="NumbS_HM_FAR" />
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownFee" runat="server" TargetControlID="NumbS_HM_TravelFee" />
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownTime" runat="server" TargetControlID="NumbS_HM_TravelTime" />
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownSchool_Related" runat="server" TargetControlID="NumbSchool_Related" />
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownHome_Related" runat="server" TargetControlID="NumbHome_Related" />
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownF_EARN" runat="server" TargetControlID="NumbF_EARN" />
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownM_EARN" runat="server" TargetControlID="NumbM_EARN" />
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownA_EARN" runat="server" TargetControlID="NumbA_EARN" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender1" runat="server" TargetControlID="TextSCH_Tumbol" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender2" runat="server" TargetControlID="TextSCH_Amphur" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender3" runat="server" TargetControlID="TextSCH_Province" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender4" runat="server" TargetControlID="TextP_TUMBOL" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender5" runat="server" TargetControlID="TextP_AMPHUR" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender6" runat="server" TargetControlID="TextP_PROVINC" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender7" runat="server" TargetControlID="TextBTambol" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender8" runat="server" TargetControlID="TextBAmphur" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender9" runat="server" TargetControlID="TextBProvince" />
</asp:Content>
