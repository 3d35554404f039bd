// The compiled classes of user controls whose view is their markup (.ascx): compiled code creates
// them with TemplateControl.LoadControl, and the markup, parsed at run time, derives from them.
namespace ASP {

    /// <summary>
    /// Each class here is empty, so all behaviour comes from its base. The global:: prefix makes
    /// each base resolve in the global namespace, not in ASP.
    /// </summary>
    public class activestations_ascx : global::ActiveStations {
    }

    public class batchtypeselector_ascx : global::BatchTypeSelector {
    }

    public class clientidentifierselectorajax_ascx : global::ClientIdentifierSelectorAjax {
    }

    public class customparameters_ascx : global::CustomParameters {
    }

    public class dateselector_ascx : global::DateSelector {
    }

    public class errorlog_ascx : global::ErrorLog {
    }

    public class eventlogwriteeventmodeselector_ascx : global::EventLogWriteEventModeSelector {
    }

    public class operatorselector_ascx : global::OperatorSelector {
    }

    public class operatorstageselector_ascx : global::OperatorStageSelector {
    }

    /// <summary>
    /// Each name is its base type's name in lower case with _ascx added, spelling kept as in the
    /// base. For example OpersatorsReportParametersUI gives opersatorsreportparametersui_ascx.
    /// </summary>
    public class opersatorsreportparametersui_ascx : global::OpersatorsReportParametersUI {
    }

    public class principalgroups_ascx : global::PrincipalGroups {
    }

    public class principalroles_ascx : global::PrincipalRoles {
    }

    public class priorityselector_ascx : global::PrioritySelector {
    }

    public class productivity_ascx : global::Productivity {
    }

    public class projectselector_ascx : global::ProjectSelector {
    }

    public class roleselector_ascx : global::RoleSelector {
    }

    public class seniorverificatorselector_ascx : global::SeniorVerificatorSelector {
    }

    public class simpleprojectselector_ascx : global::SimpleProjectSelector {
    }

    public class stagesbrief_ascx : global::StagesBrief {
    }

    public class stageselector_ascx : global::StageSelector {
    }

    public class tableheader_ascx : global::TableHeader {
    }
}
