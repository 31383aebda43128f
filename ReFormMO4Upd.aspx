<%@ Page Language="C#" MasterPageFile="~/MasterMX.Master" AutoEventWireup="false" Inherits="ReFormMO4Upd" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <p><asp:Label ID="LabelVisible" runat="server" Text="ใบสมัครเรียนชั้นมัธยมศึกษาปีที่ 4" />
        <asp:Button ID="ButtonSave2" runat="server" Text="บันทึก" OnClick="ButtonSave_Click" />
        <asp:Button ID="ButtonCancel2" runat="server" Text="ยกเลิก" OnClick="ButtonCancel_Click" />
        <asp:Button ID="Button2" runat="server" Text="พิมพ์ใบสมัคร" />
        <asp:Button ID="ButtonMain" runat="server" Text="กลับหน้าแรก" OnClick="ButtonMain_Click" /></p>
    <ajaxToolkit:AlwaysVisibleControlExtender ID="AlwaysVisibleControlExtender1" runat="server" TargetControlID="LabelVisible" />

    <h3><asp:Label ID="Label1" runat="server" Text="ข้อมูลการสมัคร" /></h3>
    <p>ใบสมัครที่ <asp:TextBox ID="Admit_Counter" runat="server" ReadOnly="true" />
        วันที่สมัคร <asp:TextBox ID="AdDATE" runat="server" ReadOnly="true" />
        แก้ไขเมื่อ <asp:TextBox ID="TextAd_Date" runat="server" ReadOnly="true" /> <asp:Label ID="L77" runat="server" />
        สถานะ <asp:Label ID="Admit_Reform_Status" runat="server" /> <asp:Label ID="ClientIP" runat="server" /></p>
    <p>ขั้นตอน <asp:Label ID="S1" runat="server" /> <asp:Label ID="S2" runat="server" />
        <asp:Label ID="LblDocCheck" runat="server" /></p>
    <p><asp:Image ID="StudImage" runat="server" Width="120" />
        รูปถ่าย (jpg) <asp:FileUpload ID="FileUpload1" runat="server" /> <asp:Button ID="Button1" runat="server" Text="ส่งรูปถ่าย" /></p>
    <p>ประเภทการคัดเลือก <asp:DropDownList ID="DropAdType" runat="server" /> <asp:Label ID="LblAdType" runat="server" />
        วันมายืนยันสมัคร <asp:DropDownList ID="DropComeInDay" runat="server" /> <asp:Label ID="lblComeInDay" runat="server" /></p>
    <p>แผนการเรียนอันดับ 1 <asp:DropDownList ID="DropProgram" runat="server" /> <asp:Label ID="lblProgram" runat="server" /> <asp:Label ID="lblPrograms" runat="server" />
        อันดับ 2 <asp:DropDownList ID="DropProgram1" runat="server" />
        อันดับ 3 <asp:DropDownList ID="DropProgram2" runat="server" /></p>

    <h3>ข้อมูลนักเรียน</h3>
    <p>เลขประจำตัวประชาชน <asp:TextBox ID="TextPIN" runat="server" MaxLength="13" />
        วันเดือนปีเกิด (วว/ดด/ปปปป) <asp:TextBox ID="TextBirthDay" runat="server" /></p>
    <p>คำนำหน้า <asp:DropDownList ID="DropPrefix" runat="server" /> <asp:Label ID="lblPrefix" runat="server" />
        ชื่อ <asp:TextBox ID="TextFirstName" runat="server" /> นามสกุล <asp:TextBox ID="TextLastName" runat="server" />
        ชื่อเล่น <asp:TextBox ID="TextNICKNAME" runat="server" /></p>
    <p>Prefix <asp:TextBox ID="TextEPREFIX" runat="server" /> First name <asp:TextBox ID="TextEFirstName" runat="server" />
        Last name <asp:TextBox ID="TextELastName" runat="server" /></p>
    <p>เพศ <asp:RadioButtonList ID="RadioButtonList1" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow">
            <asp:ListItem Value="1">ชาย</asp:ListItem><asp:ListItem Value="2">หญิง</asp:ListItem>
        </asp:RadioButtonList> <asp:Label ID="lblSex" runat="server" /></p>
    <p>ศาสนา <asp:DropDownList ID="DropReligion" runat="server" /> <asp:Label ID="lblReligion" runat="server" />
        เชื้อชาติ <asp:DropDownList ID="DropRace" runat="server" /> <asp:Label ID="lblRace" runat="server" />
        สัญชาติ <asp:DropDownList ID="DropNationality" runat="server" /> <asp:Label ID="lblNationality" runat="server" /></p>
    <p>น้ำหนัก (กก.) <asp:TextBox ID="NumbWeight" runat="server" /> ส่วนสูง (ซม.) <asp:TextBox ID="NumbHeight" runat="server" />
        หมู่โลหิต <asp:DropDownList ID="DropBlood" runat="server" />
        ความพิการ <asp:DropDownList ID="DropCRIPPLE" runat="server" /> <asp:Label ID="lblCRIPPLE" runat="server" /></p>
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownWeight" runat="server" TargetControlID="NumbWeight" />
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownHeight" runat="server" TargetControlID="NumbHeight" />
    <p>ความสามารถพิเศษ <asp:DropDownList ID="DropTalent" runat="server" /> <asp:Label ID="lblTalent" runat="server" />
        <asp:TextBox ID="TextTalent" runat="server" /></p>
    <p>โทรศัพท์มือถือ <asp:TextBox ID="TextMobile" runat="server" /> อีเมล <asp:TextBox ID="TextE_Mail" runat="server" /></p>
    <p>หมายเหตุ <asp:TextBox ID="TextBox1" runat="server" /> <asp:TextBox ID="TextBox2" runat="server" /></p>

    <h3>จบการศึกษาจาก</h3>
    <p>โรงเรียน <asp:TextBox ID="TextSCH_NAME" runat="server" /> ตำบล <asp:TextBox ID="TextSCH_TumBol" runat="server" />
        อำเภอ <asp:TextBox ID="TextSCH_Amphur" runat="server" /> จังหวัด <asp:TextBox ID="TextSCH_Province" runat="server" /></p>
    <p>ปีการศึกษาที่จบ (ปปปป) <asp:TextBox ID="TextExEDBE" runat="server" MaxLength="4" />
        เลขประจำตัวนักเรียนเดิม <asp:TextBox ID="Text_EXID" runat="server" /></p>
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender1" runat="server" TargetControlID="TextSCH_NAME" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender2" runat="server" TargetControlID="TextSCH_TumBol" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender3" runat="server" TargetControlID="TextSCH_Amphur" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender4" runat="server" TargetControlID="TextSCH_Province" />

    <h3><asp:Label ID="Label2" runat="server" Text="ที่อยู่ตามทะเบียนบ้าน" /></h3>
    <p>รหัสประจำบ้าน <asp:TextBox ID="TextHome_ID" runat="server" MaxLength="11" />
        ชื่อบ้าน <asp:TextBox ID="TextP_HOME" runat="server" /> หมู่บ้าน <asp:TextBox ID="TextP_VILLAGE" runat="server" />
        สถานะบ้าน <asp:DropDownList ID="DropHouseCode" runat="server" /> <asp:Label ID="lblHouseCode" runat="server" /></p>
    <p>เลขที่ <asp:TextBox ID="TextP_NO" runat="server" /> หมู่ <asp:TextBox ID="TextP_GROUP" runat="server" />
        ซอย <asp:TextBox ID="TextSoi" runat="server" /> ถนน <asp:TextBox ID="TextStreet" runat="server" /></p>
    <p>ตำบล <asp:TextBox ID="TextP_TUMBOL" runat="server" /> อำเภอ <asp:TextBox ID="TextP_AMPHUR" runat="server" />
        จังหวัด <asp:TextBox ID="TextP_PROVINC" runat="server" /> รหัสไปรษณีย์ <asp:TextBox ID="TextP_ZIP" runat="server" />
        โทรศัพท์ <asp:TextBox ID="TextP_PHONE" runat="server" /></p>
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender5" runat="server" TargetControlID="TextP_TUMBOL" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender6" runat="server" TargetControlID="TextP_AMPHUR" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender7" runat="server" TargetControlID="TextP_PROVINC" />
    <p>เขตบริการ <asp:RadioButtonList ID="RadioButtonList2" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow">
            <asp:ListItem Value="1">อยู่ในเขตบริการ</asp:ListItem><asp:ListItem Value="2">นอกเขตบริการ</asp:ListItem>
        </asp:RadioButtonList> <asp:Label ID="lblAdservice" runat="server" /></p>
    <p>ละติจูด <asp:TextBox ID="TextLatitude" runat="server" /> ลองจิจูด <asp:TextBox ID="TextLongitude" runat="server" />
        <asp:Button ID="MapToHome" runat="server" Text="แผนที่บ้าน" /></p>
    <p>ระยะทางบ้านถึงโรงเรียน (กม.) <asp:TextBox ID="NumbS_HM_FAR" runat="server" />
        เดินทางโดย <asp:DropDownList ID="DropTRAVELBY" runat="server" /> <asp:Label ID="lblTRAVELBY" runat="server" />
        ค่าเดินทาง (บาท) <asp:TextBox ID="NumbS_HM_TravelFee" runat="server" />
        เวลาเดินทาง (นาที) <asp:TextBox ID="NumbS_HM_TravelTime" runat="server" /></p>
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownFAR" runat="server" TargetControlID="NumbS_HM_FAR" />
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownFee" runat="server" TargetControlID="NumbS_HM_TravelFee" />
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownTime" runat="server" TargetControlID="NumbS_HM_TravelTime" />
    <p>สถานที่เกิด ตำบล <asp:TextBox ID="TextBTambol" runat="server" /> อำเภอ <asp:TextBox ID="TextBAmphur" runat="server" />
        จังหวัด <asp:TextBox ID="TextBProvince" runat="server" /> โรงพยาบาล <asp:TextBox ID="TextBHospital" runat="server" /></p>
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender8" runat="server" TargetControlID="TextBAmphur" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender9" runat="server" TargetControlID="TextBProvince" />
    <p>จำนวนพี่น้องในบ้าน <asp:TextBox ID="NumbHome_Related" runat="server" />
        พี่น้องที่เรียนในโรงเรียนนี้ <asp:TextBox ID="NumbSchool_Related" runat="server" /></p>
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownHome_Related" runat="server" TargetControlID="NumbHome_Related" />
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownSchool_Related" runat="server" TargetControlID="NumbSchool_Related" />

    <h3><asp:Label ID="Label3" runat="server" Text="บิดา" /></h3>
    <p>เลขประจำตัวประชาชน <asp:TextBox ID="TextF_PIN" runat="server" MaxLength="13" /> ชื่อ-สกุล <asp:TextBox ID="TextF_NAME" runat="server" />
        อาชีพ <asp:DropDownList ID="DropF_Occupation" runat="server" /> <asp:Label ID="lblF_Occupation" runat="server" /></p>
    <p>รายได้ต่อเดือน <asp:TextBox ID="NumbF_EARN" runat="server" /> โทรศัพท์ <asp:TextBox ID="TextF_MOBILE" runat="server" />
        ความพิการ <asp:DropDownList ID="DropF_CRIPPLE" runat="server" /> <asp:Label ID="lblF_CRIPPLE" runat="server" /></p>
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownF_EARN" runat="server" TargetControlID="NumbF_EARN" />
    <h3><asp:Label ID="Label4" runat="server" Text="มารดา" /></h3>
    <p>เลขประจำตัวประชาชน <asp:TextBox ID="TextM_PIN" runat="server" MaxLength="13" /> ชื่อ-สกุล <asp:TextBox ID="TextM_NAME" runat="server" />
        อาชีพ <asp:DropDownList ID="DropM_Occupation" runat="server" /> <asp:Label ID="lblM_Occupation" runat="server" /></p>
    <p>รายได้ต่อเดือน <asp:TextBox ID="NumbM_EARN" runat="server" /> โทรศัพท์ <asp:TextBox ID="TextM_MOBILE" runat="server" />
        ความพิการ <asp:DropDownList ID="DropM_CRIPPLE" runat="server" /> <asp:Label ID="lblM_CRIPPLE" runat="server" /></p>
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownM_EARN" runat="server" TargetControlID="NumbM_EARN" />
    <p>สถานภาพบิดามารดา <asp:DropDownList ID="DropFM_Status" runat="server" /> <asp:Label ID="lblFM_Status" runat="server" /></p>
    <h3><asp:Label ID="Label5" runat="server" Text="ผู้ปกครอง" /></h3>
    <p><asp:Label ID="lblRelative" runat="server" Text="ผู้ปกครองคือ" />
        <asp:RadioButtonList ID="RadioRelative" runat="server" RepeatDirection="Horizontal" RepeatLayout="Flow" AutoPostBack="True" OnSelectedIndexChanged="RadioRelative_SelectedIndexChanged">
            <asp:ListItem Value="1">บิดา</asp:ListItem><asp:ListItem Value="2">มารดา</asp:ListItem><asp:ListItem Value="3">อื่นๆ</asp:ListItem>
        </asp:RadioButtonList>
        ความเกี่ยวข้อง <asp:DropDownList ID="DropA_Relation" runat="server" /> <asp:Label ID="lblA_Relation" runat="server" /></p>
    <p>เลขประจำตัวประชาชน <asp:TextBox ID="TextA_PIN" runat="server" MaxLength="13" /> ชื่อ-สกุล <asp:TextBox ID="TextA_NAME" runat="server" />
        อาชีพ <asp:DropDownList ID="DropA_Occupation" runat="server" /> <asp:Label ID="lblA_Occupation" runat="server" /></p>
    <p>รายได้ต่อเดือน <asp:TextBox ID="NumbA_EARN" runat="server" /> โทรศัพท์ <asp:TextBox ID="TextA_MOBILE" runat="server" />
        ความพิการ <asp:DropDownList ID="DropA_CRIPPLE" runat="server" /> <asp:Label ID="lblA_CRIPPLE" runat="server" /></p>
    <ajaxToolkit:NumericUpDownExtender ID="NumericUpDownA_EARN" runat="server" TargetControlID="NumbA_EARN" />

    <p><asp:Label ID="L75" runat="server" /> <asp:Label ID="L76" runat="server" /> <asp:Label ID="L78" runat="server" /></p>
    <p><asp:Button ID="ButtonSave" runat="server" Text="บันทึก" OnClick="ButtonSave_Click" />
        <asp:Button ID="ButtonCancel" runat="server" Text="ยกเลิก" OnClick="ButtonCancel_Click" /></p>
    <ajaxToolkit:ConfirmButtonExtender ID="ConfirmButtonExtender1" runat="server" TargetControlID="ButtonSave" ConfirmText="ต้องการบันทึกใบสมัคร ?" />
    <ajaxToolkit:ConfirmButtonExtender ID="ConfirmButtonExtender2" runat="server" TargetControlID="ButtonCancel" ConfirmText="ต้องการยกเลิก ไม่บันทึกใบสมัคร ?" />

    <h3><asp:Label ID="Label6" runat="server" Text="เอกสารหลักฐาน (ภาพ jpg)" /></h3>
    <table>
        <tr><td><asp:Label ID="Label11" runat="server" Text="1." /> <asp:Label ID="lblUpload1" runat="server" Text="เอกสาร 1" /></td>
            <td><asp:ImageButton ID="ImageButton1" runat="server" Width="80" OnClick="ImageButton1_Click" /></td>
            <td><asp:FileUpload ID="docUpload1" runat="server" /> <asp:Button ID="btnUpload1" runat="server" Text="ส่งภาพ" OnClick="btnUpload1_Click" /></td>
            <td><asp:CheckBox ID="CheckBox1" runat="server" Enabled="false" /> <asp:Label ID="Label12" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label21" runat="server" Text="2." /> <asp:Label ID="lblUpload2" runat="server" Text="เอกสาร 2" /></td>
            <td><asp:ImageButton ID="ImageButton2" runat="server" Width="80" OnClick="ImageButton2_Click" /></td>
            <td><asp:FileUpload ID="docUpload2" runat="server" /> <asp:Button ID="btnUpload2" runat="server" Text="ส่งภาพ" OnClick="btnUpload2_Click" /></td>
            <td><asp:CheckBox ID="CheckBox2" runat="server" Enabled="false" /> <asp:Label ID="Label22" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label31" runat="server" Text="3." /> <asp:Label ID="lblUpload3" runat="server" Text="เอกสาร 3" /></td>
            <td><asp:ImageButton ID="ImageButton3" runat="server" Width="80" OnClick="ImageButton3_Click" /></td>
            <td><asp:FileUpload ID="docUpload3" runat="server" /> <asp:Button ID="btnUpload3" runat="server" Text="ส่งภาพ" OnClick="btnUpload3_Click" /></td>
            <td><asp:CheckBox ID="CheckBox3" runat="server" Enabled="false" /> <asp:Label ID="Label32" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label7" runat="server" Text="4." /> <asp:Label ID="lblUpload4" runat="server" Text="เอกสาร 4" /></td>
            <td><asp:ImageButton ID="ImageButton4" runat="server" Width="80" OnClick="ImageButton4_Click" /></td>
            <td><asp:FileUpload ID="docUpload4" runat="server" /> <asp:Button ID="btnUpload4" runat="server" Text="ส่งภาพ" OnClick="btnUpload4_Click" /></td>
            <td><asp:CheckBox ID="CheckBox4" runat="server" Enabled="false" /> <asp:Label ID="Label42" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label9" runat="server" Text="5." /> <asp:Label ID="lblUpload5" runat="server" Text="เอกสาร 5" /></td>
            <td><asp:ImageButton ID="ImageButton5" runat="server" Width="80" OnClick="ImageButton5_Click" /></td>
            <td><asp:FileUpload ID="docUpload5" runat="server" /> <asp:Button ID="btnUpload5" runat="server" Text="ส่งภาพ" OnClick="btnUpload5_Click" /></td>
            <td><asp:CheckBox ID="CheckBox5" runat="server" Enabled="false" /> <asp:Label ID="Label52" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label13" runat="server" Text="6." /> <asp:Label ID="lblUpload6" runat="server" Text="เอกสาร 6" /></td>
            <td><asp:ImageButton ID="ImageButton6" runat="server" Width="80" OnClick="ImageButton6_Click" /></td>
            <td><asp:FileUpload ID="docUpload6" runat="server" /> <asp:Button ID="btnUpload6" runat="server" Text="ส่งภาพ" OnClick="btnUpload6_Click" /></td>
            <td><asp:CheckBox ID="CheckBox6" runat="server" Enabled="false" /> <asp:Label ID="Label62" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label8" runat="server" Text="7." /> <asp:Label ID="lblUpload7" runat="server" Text="เอกสาร 7" /></td>
            <td><asp:ImageButton ID="ImageButton7" runat="server" Width="80" OnClick="ImageButton7_Click" /></td>
            <td><asp:FileUpload ID="docUpload7" runat="server" /> <asp:Button ID="btnUpload7" runat="server" Text="ส่งภาพ" OnClick="btnUpload7_Click" /></td>
            <td><asp:CheckBox ID="CheckBox7" runat="server" Enabled="false" /> <asp:Label ID="Label72" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label14" runat="server" Text="8." /> <asp:Label ID="lblUpload8" runat="server" Text="เอกสาร 8" /></td>
            <td><asp:ImageButton ID="ImageButton8" runat="server" Width="80" OnClick="ImageButton8_Click" /></td>
            <td><asp:FileUpload ID="docUpload8" runat="server" /> <asp:Button ID="btnUpload8" runat="server" Text="ส่งภาพ" OnClick="btnUpload8_Click" /></td>
            <td><asp:CheckBox ID="CheckBox8" runat="server" Enabled="false" /> <asp:Label ID="Label82" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label16" runat="server" Text="9." /> <asp:Label ID="lblUpload9" runat="server" Text="เอกสาร 9" /></td>
            <td><asp:ImageButton ID="ImageButton9" runat="server" Width="80" OnClick="ImageButton9_Click" /></td>
            <td><asp:FileUpload ID="docUpload9" runat="server" /> <asp:Button ID="btnUpload9" runat="server" Text="ส่งภาพ" OnClick="btnUpload9_Click" /></td>
            <td><asp:CheckBox ID="CheckBox9" runat="server" Enabled="false" /> <asp:Label ID="Label92" runat="server" /></td></tr>
    </table>
    <p><asp:Label ID="Label10" runat="server" Text="ยืนยันส่งเอกสารหลักฐานครบและขอสมัครจริง" />
        <asp:CheckBox ID="CheckBox99" runat="server" Enabled="false" /> <asp:Label ID="LabelXY" runat="server" /> <asp:Label ID="Label99" runat="server" />
        <asp:Button ID="ButtonConfirm" runat="server" Text="ยืนยันสมัคร" OnClick="ButtonConfirm_Click" />
        <asp:Button ID="ButtonNoConfirm" runat="server" Text="ยกเลิกยืนยัน" OnClick="ButtonNoConfirm_Click" /></p>
</asp:Content>
