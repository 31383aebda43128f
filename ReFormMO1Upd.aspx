<%@ Page Language="C#" MasterPageFile="~/MasterM1.Master" AutoEventWireup="false" Inherits="ReFormMO1Upd" %>
<%@ Register Assembly="AjaxControlToolkit" Namespace="AjaxControlToolkit" TagPrefix="ajaxToolkit" %>
<asp:Content ContentPlaceHolderID="ContentPlaceHolder1" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server" />
    <h3><asp:Label ID="Label1" runat="server" Text="ใบสมัครเรียนชั้นมัธยมศึกษาปีที่ 1" /></h3>
    <p><asp:Label ID="LabelVisible" runat="server" />
       <asp:Button ID="ButtonSave" runat="server" Text="บันทึก" OnClick="ButtonSave_Click" />
       <asp:Button ID="ButtonCancel" runat="server" Text="ยกเลิก" OnClick="ButtonCancel_Click" />
       <asp:Button ID="Button2" runat="server" Text="พิมพ์ใบสมัคร" />
       <asp:Button ID="ButtonMain" runat="server" Text="หน้าหลัก" OnClick="ButtonMain_Click" /></p>
    <p>ใบสมัครที่ <asp:TextBox ID="Admit_Counter" runat="server" ReadOnly="true" />
       วันที่สมัคร <asp:TextBox ID="AdDATE" runat="server" />
       วันที่แก้ไข <asp:TextBox ID="TextAd_Date" runat="server" />
       สถานะ <asp:Label ID="Admit_Reform_Status" runat="server" /> IP <asp:Label ID="ClientIP" runat="server" /></p>
    <p><asp:Label ID="S1" runat="server" /> <asp:Label ID="S2" runat="server" /> <asp:Label ID="LblDocCheck" runat="server" /></p>
    <p><asp:Image ID="StudImage" runat="server" Width="120" />
       รูปถ่าย (jpg) <asp:FileUpload ID="FileUpload1" runat="server" /> <asp:Button ID="Button1" runat="server" Text="ส่งรูปถ่าย" /></p>
    <table>
        <tr><td>เลขประจำตัวประชาชน</td><td><asp:TextBox ID="TextPIN" runat="server" MaxLength="13" /></td>
            <td>วันเดือนปีเกิด (วว/ดด/ปปปป)</td><td><asp:TextBox ID="TextBirthDay" runat="server" /></td></tr>
        <tr><td>ประเภทการคัดเลือก</td><td><asp:DropDownList ID="DropAdType" runat="server" /> <asp:Label ID="LblAdType" runat="server" /></td>
            <td>แผนการเรียน</td><td><asp:DropDownList ID="DropProgram" runat="server" /> <asp:Label ID="lblProgram" runat="server" /> <asp:Label ID="lblPrograms" runat="server" /></td></tr>
        <tr><td>วันรายงานตัว</td><td><asp:DropDownList ID="DropComeInDay" runat="server" /> <asp:Label ID="lblComeInDay" runat="server" /></td>
            <td>คำนำหน้า</td><td><asp:DropDownList ID="DropPrefix" runat="server" /> <asp:Label ID="lblPrefix" runat="server" /></td></tr>
        <tr><td>ชื่อ</td><td><asp:TextBox ID="TextFirstName" runat="server" /></td>
            <td>นามสกุล</td><td><asp:TextBox ID="TextLastName" runat="server" /></td></tr>
        <tr><td>ชื่อเล่น</td><td><asp:TextBox ID="TextNICKNAME" runat="server" /></td>
            <td>ชื่ออังกฤษ (คำนำหน้า ชื่อ สกุล)</td><td><asp:TextBox ID="TextEPREFIX" runat="server" /> <asp:TextBox ID="TextEFirstName" runat="server" /> <asp:TextBox ID="TextELastName" runat="server" /></td></tr>
        <tr><td>เพศ</td><td><asp:RadioButtonList ID="RadioButtonList1" runat="server" RepeatDirection="Horizontal">
                <asp:ListItem Value="1">ชาย</asp:ListItem>
                <asp:ListItem Value="2">หญิง</asp:ListItem>
            </asp:RadioButtonList> <asp:Label ID="lblSex" runat="server" /></td>
            <td>ศาสนา</td><td><asp:DropDownList ID="DropReligion" runat="server" /> <asp:Label ID="lblReligion" runat="server" /></td></tr>
        <tr><td>เชื้อชาติ</td><td><asp:DropDownList ID="DropRace" runat="server" /> <asp:Label ID="lblRace" runat="server" /></td>
            <td>สัญชาติ</td><td><asp:DropDownList ID="DropNationality" runat="server" /> <asp:Label ID="lblNationality" runat="server" /></td></tr>
        <tr><td>น้ำหนัก (กก.)</td><td><asp:TextBox ID="NumbWeight" runat="server" /></td>
            <td>ส่วนสูง (ซม.)</td><td><asp:TextBox ID="NumbHeight" runat="server" /></td></tr>
        <tr><td>หมู่โลหิต</td><td><asp:DropDownList ID="DropBlood" runat="server" /></td>
            <td>ความพิการ</td><td><asp:DropDownList ID="DropCRIPPLE" runat="server" /> <asp:Label ID="lblCRIPPLE" runat="server" /></td></tr>
        <tr><td>ความสามารถพิเศษ</td><td><asp:DropDownList ID="DropTalent" runat="server" /> <asp:Label ID="lblTalent" runat="server" /> <asp:TextBox ID="TextTalent" runat="server" /></td>
            <td>โทรศัพท์มือถือ / อีเมล</td><td><asp:TextBox ID="TextMobile" runat="server" /> <asp:TextBox ID="TextE_Mail" runat="server" /></td></tr>
        <tr><td>จบจากโรงเรียน</td><td><asp:TextBox ID="TextSCH_NAME" runat="server" /></td>
            <td>ตำบล อำเภอ จังหวัด</td><td><asp:TextBox ID="TextSCH_Tumbol" runat="server" /> <asp:TextBox ID="TextSCH_Amphur" runat="server" /> <asp:TextBox ID="TextSCH_Province" runat="server" /></td></tr>
        <tr><td>ปีการศึกษาที่จบ</td><td><asp:TextBox ID="TextExEDBE" runat="server" MaxLength="4" /></td>
            <td><asp:Label ID="Label2" runat="server" Text="หมายเหตุ" /></td><td><asp:TextBox ID="TextBox1" runat="server" /> <asp:TextBox ID="TextBox2" runat="server" /></td></tr>
    </table>
    <h4>ที่อยู่ตามทะเบียนบ้าน</h4>
    <table>
        <tr><td>รหัสประจำบ้าน</td><td><asp:TextBox ID="TextHome_ID" runat="server" MaxLength="11" /></td>
            <td>ชื่อบ้าน / หมู่บ้าน</td><td><asp:TextBox ID="TextP_HOME" runat="server" /> <asp:TextBox ID="TextP_VILLAGE" runat="server" /></td></tr>
        <tr><td>สภาพที่อยู่</td><td><asp:DropDownList ID="DropHouseCode" runat="server" /> <asp:Label ID="lblHouseCode" runat="server" /></td>
            <td>บ้านเลขที่ / หมู่</td><td><asp:TextBox ID="TextP_NO" runat="server" /> <asp:TextBox ID="TextP_GROUP" runat="server" /></td></tr>
        <tr><td>ซอย / ถนน</td><td><asp:TextBox ID="TextSoi" runat="server" /> <asp:TextBox ID="TextStreet" runat="server" /></td>
            <td>ตำบล อำเภอ จังหวัด</td><td><asp:TextBox ID="TextP_TUMBOL" runat="server" /> <asp:TextBox ID="TextP_AMPHUR" runat="server" /> <asp:TextBox ID="TextP_PROVINC" runat="server" /></td></tr>
        <tr><td>รหัสไปรษณีย์ / โทรศัพท์</td><td><asp:TextBox ID="TextP_ZIP" runat="server" /> <asp:TextBox ID="TextP_PHONE" runat="server" /></td>
            <td>เขตบริการ</td><td><asp:RadioButtonList ID="RadioButtonList2" runat="server" RepeatDirection="Horizontal">
                <asp:ListItem Value="1">อยู่ในเขตบริการ</asp:ListItem>
                <asp:ListItem Value="2">นอกเขตบริการ</asp:ListItem>
            </asp:RadioButtonList> <asp:Label ID="lblAdservice" runat="server" /></td></tr>
        <tr><td>พิกัดบ้าน (ละติจูด ลองจิจูด)</td><td><asp:TextBox ID="TextLatitude" runat="server" /> <asp:TextBox ID="TextLongitude" runat="server" /> <asp:Button ID="MapToHome" runat="server" Text="แผนที่" /></td>
            <td>ระยะทางถึงโรงเรียน (กม.)</td><td><asp:TextBox ID="NumbS_HM_FAR" runat="server" /></td></tr>
        <tr><td>เดินทางโดย</td><td><asp:DropDownList ID="DropTRAVELBY" runat="server" /> <asp:Label ID="lblTRAVELBY" runat="server" /></td>
            <td>ค่าเดินทาง (บาท) / เวลา (นาที)</td><td><asp:TextBox ID="NumbS_HM_TravelFee" runat="server" /> <asp:TextBox ID="NumbS_HM_TravelTime" runat="server" /></td></tr>
        <tr><td>พี่น้องในบ้าน / ในโรงเรียน</td><td><asp:TextBox ID="NumbHome_Related" runat="server" /> <asp:TextBox ID="NumbSchool_Related" runat="server" /></td>
            <td>สถานที่เกิด (ตำบล อำเภอ จังหวัด โรงพยาบาล)</td><td><asp:TextBox ID="TextBTambol" runat="server" /> <asp:TextBox ID="TextBAmphur" runat="server" /> <asp:TextBox ID="TextBProvince" runat="server" /> <asp:TextBox ID="TextBHospital" runat="server" /></td></tr>
    </table>
    <h4>บิดา มารดา ผู้ปกครอง</h4>
    <table>
        <tr><td></td><td>เลขประชาชน</td><td>ชื่อ-สกุล</td><td>อาชีพ</td><td>รายได้</td><td>มือถือ</td><td>ความพิการ</td></tr>
        <tr><td>บิดา</td><td><asp:TextBox ID="TextF_PIN" runat="server" /></td><td><asp:TextBox ID="TextF_NAME" runat="server" /></td>
            <td><asp:DropDownList ID="DropF_Occupation" runat="server" /> <asp:Label ID="lblF_Occupation" runat="server" /></td><td><asp:TextBox ID="NumbF_EARN" runat="server" /></td>
            <td><asp:TextBox ID="TextF_MOBILE" runat="server" /></td><td><asp:DropDownList ID="DropF_CRIPPLE" runat="server" /> <asp:Label ID="lblF_CRIPPLE" runat="server" /></td></tr>
        <tr><td>มารดา</td><td><asp:TextBox ID="TextM_PIN" runat="server" /></td><td><asp:TextBox ID="TextM_NAME" runat="server" /></td>
            <td><asp:DropDownList ID="DropM_Occupation" runat="server" /> <asp:Label ID="lblM_Occupation" runat="server" /></td><td><asp:TextBox ID="NumbM_EARN" runat="server" /></td>
            <td><asp:TextBox ID="TextM_MOBILE" runat="server" /></td><td><asp:DropDownList ID="DropM_CRIPPLE" runat="server" /> <asp:Label ID="lblM_CRIPPLE" runat="server" /></td></tr>
        <tr><td>ผู้ปกครอง</td><td><asp:TextBox ID="TextA_PIN" runat="server" /></td><td><asp:TextBox ID="TextA_NAME" runat="server" /></td>
            <td><asp:DropDownList ID="DropA_Occupation" runat="server" /> <asp:Label ID="lblA_Occupation" runat="server" /></td><td><asp:TextBox ID="NumbA_EARN" runat="server" /></td>
            <td><asp:TextBox ID="TextA_MOBILE" runat="server" /></td><td><asp:DropDownList ID="DropA_CRIPPLE" runat="server" /> <asp:Label ID="lblA_CRIPPLE" runat="server" /></td></tr>
    </table>
    <p>สถานภาพบิดามารดา <asp:DropDownList ID="DropFM_Status" runat="server" /> <asp:Label ID="lblFM_Status" runat="server" /></p>
    <p>ผู้ปกครองคือ <asp:RadioButtonList ID="RadioRelative" runat="server" RepeatDirection="Horizontal" AutoPostBack="True" OnSelectedIndexChanged="RadioRelative_SelectedIndexChanged">
           <asp:ListItem Value="1">บิดา</asp:ListItem>
           <asp:ListItem Value="2">มารดา</asp:ListItem>
           <asp:ListItem Value="3">อื่นๆ</asp:ListItem>
       </asp:RadioButtonList>
       เกี่ยวข้องเป็น <asp:DropDownList ID="DropA_Relation" runat="server" /> <asp:Label ID="lblA_Relation" runat="server" /></p>
    <h4>เอกสารหลักฐาน (jpg)</h4>
    <table>
        <tr><td><asp:Label ID="lblUpload1" runat="server" /></td><td><asp:ImageButton ID="ImageButton1" runat="server" Width="80" OnClick="ImageButton1_Click" /></td>
            <td><asp:FileUpload ID="docUpload1" runat="server" /> <asp:Button ID="btnUpload1" runat="server" Text="ส่ง" OnClick="btnUpload1_Click" /></td>
            <td><asp:CheckBox ID="CheckBox1" runat="server" /> <asp:Label ID="Label12" runat="server" /></td></tr>
        <tr><td><asp:Label ID="lblUpload2" runat="server" /></td><td><asp:ImageButton ID="ImageButton2" runat="server" Width="80" OnClick="ImageButton2_Click" /></td>
            <td><asp:FileUpload ID="docUpload2" runat="server" /> <asp:Button ID="btnUpload2" runat="server" Text="ส่ง" OnClick="btnUpload2_Click" /></td>
            <td><asp:CheckBox ID="CheckBox2" runat="server" /> <asp:Label ID="Label22" runat="server" /></td></tr>
        <tr><td><asp:Label ID="lblUpload3" runat="server" /></td><td><asp:ImageButton ID="ImageButton3" runat="server" Width="80" OnClick="ImageButton3_Click" /></td>
            <td><asp:FileUpload ID="docUpload3" runat="server" /> <asp:Button ID="btnUpload3" runat="server" Text="ส่ง" OnClick="btnUpload3_Click" /></td>
            <td><asp:CheckBox ID="CheckBox3" runat="server" /> <asp:Label ID="Label32" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label7" runat="server" /> <asp:Label ID="lblUpload4" runat="server" /></td><td><asp:ImageButton ID="ImageButton4" runat="server" Width="80" OnClick="ImageButton4_Click" /></td>
            <td><asp:FileUpload ID="docUpload4" runat="server" /> <asp:Button ID="btnUpload4" runat="server" Text="ส่ง" OnClick="btnUpload4_Click" /></td>
            <td><asp:CheckBox ID="CheckBox4" runat="server" /> <asp:Label ID="Label42" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label9" runat="server" /> <asp:Label ID="lblUpload5" runat="server" /></td><td><asp:ImageButton ID="ImageButton5" runat="server" Width="80" OnClick="ImageButton5_Click" /></td>
            <td><asp:FileUpload ID="docUpload5" runat="server" /> <asp:Button ID="btnUpload5" runat="server" Text="ส่ง" OnClick="btnUpload5_Click" /></td>
            <td><asp:CheckBox ID="CheckBox5" runat="server" /> <asp:Label ID="Label52" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label13" runat="server" /> <asp:Label ID="lblUpload6" runat="server" /></td><td><asp:ImageButton ID="ImageButton6" runat="server" Width="80" OnClick="ImageButton6_Click" /></td>
            <td><asp:FileUpload ID="docUpload6" runat="server" /> <asp:Button ID="btnUpload6" runat="server" Text="ส่ง" OnClick="btnUpload6_Click" /></td>
            <td><asp:CheckBox ID="CheckBox6" runat="server" /> <asp:Label ID="Label62" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label8" runat="server" /> <asp:Label ID="lblUpload7" runat="server" /></td><td><asp:ImageButton ID="ImageButton7" runat="server" Width="80" OnClick="ImageButton7_Click" /></td>
            <td><asp:FileUpload ID="docUpload7" runat="server" /> <asp:Button ID="btnUpload7" runat="server" Text="ส่ง" OnClick="btnUpload7_Click" /></td>
            <td><asp:CheckBox ID="CheckBox7" runat="server" /> <asp:Label ID="Label72" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label14" runat="server" /> <asp:Label ID="lblUpload8" runat="server" /></td><td><asp:ImageButton ID="ImageButton8" runat="server" Width="80" OnClick="ImageButton8_Click" /></td>
            <td><asp:FileUpload ID="docUpload8" runat="server" /> <asp:Button ID="btnUpload8" runat="server" Text="ส่ง" OnClick="btnUpload8_Click" /></td>
            <td><asp:CheckBox ID="CheckBox8" runat="server" /> <asp:Label ID="Label82" runat="server" /></td></tr>
        <tr><td><asp:Label ID="Label16" runat="server" /> <asp:Label ID="lblUpload9" runat="server" /></td><td><asp:ImageButton ID="ImageButton9" runat="server" Width="80" OnClick="ImageButton9_Click" /></td>
            <td><asp:FileUpload ID="docUpload9" runat="server" /> <asp:Button ID="btnUpload9" runat="server" Text="ส่ง" OnClick="btnUpload9_Click" /></td>
            <td><asp:CheckBox ID="CheckBox9" runat="server" /> <asp:Label ID="Label92" runat="server" /></td></tr>
    </table>
    <p><asp:Label ID="Label10" runat="server" Text="ยืนยันสมัครจริง" /> <asp:CheckBox ID="CheckBox99" runat="server" /> <asp:Label ID="LabelXY" runat="server" />
       <asp:Button ID="ButtonConfirm" runat="server" Text="ยืนยัน" OnClick="ButtonConfirm_Click" />
       <asp:Button ID="ButtonNoConfirm" runat="server" Text="ยกเลิกยืนยัน" OnClick="ButtonNoConfirm_Click" />
       <asp:Label ID="Label99" runat="server" /></p>
    <p><asp:Label ID="L75" runat="server" /> <asp:Label ID="L76" runat="server" /> <asp:Label ID="L77" runat="server" /> <asp:Label ID="L78" runat="server" /></p>
    <p><asp:Button ID="ButtonSave2" runat="server" Text="บันทึก" OnClick="ButtonSave_Click" />
       <asp:Button ID="ButtonCancel2" runat="server" Text="ยกเลิก" OnClick="ButtonCancel_Click" /></p>
    <ajaxToolkit:AlwaysVisibleControlExtender ID="AlwaysVisibleControlExtender1" runat="server" TargetControlID="LabelVisible" />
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
    <ajaxToolkit:ConfirmButtonExtender ID="ConfirmButtonExtender1" runat="server" TargetControlID="ButtonSave" ConfirmText="ต้องการบันทึกใบสมัคร ?" />
    <ajaxToolkit:ConfirmButtonExtender ID="ConfirmButtonExtender2" runat="server" TargetControlID="ButtonCancel" ConfirmText="ต้องการยกเลิกโดยไม่บันทึก ?" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender1" runat="server" TargetControlID="TextSCH_NAME" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender2" runat="server" TargetControlID="TextSCH_Tumbol" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender3" runat="server" TargetControlID="TextSCH_Amphur" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender4" runat="server" TargetControlID="TextSCH_Province" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender5" runat="server" TargetControlID="TextP_TUMBOL" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender6" runat="server" TargetControlID="TextP_AMPHUR" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender7" runat="server" TargetControlID="TextP_PROVINC" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender8" runat="server" TargetControlID="TextBAmphur" />
    <ajaxToolkit:AutoCompleteExtender ID="AutoCompleteExtender9" runat="server" TargetControlID="TextBProvince" />
</asp:Content>
