namespace AxMcSimViewXForESPRITLib
{
    [System.Windows.Forms.AxHost.ClsidAttribute("{383ad4ec-bf80-4205-b818-5e32a7e76e0c}")]
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    public class AxMcSimViewXForESPRIT : System.Windows.Forms.AxHost
    {
        /// <summary>
        /// This stays null until AttachInterfaces succeeds, which is why every public method checks
        /// it first.
        /// </summary>
        private McSimViewXForESPRITLib._DMcSimViewXForESPRIT ocx;

        private AxMcSimViewXForESPRITEventMulticaster eventMulticaster;

        /// <summary>
        /// This is kept so DetachSink can disconnect the same connection point that CreateSink
        /// opened.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// This string must match the ClsidAttribute GUID on the class, because AxHost creates the
        /// control from it.
        /// </summary>
        public AxMcSimViewXForESPRIT() :
                base("383ad4ec-bf80-4205-b818-5e32a7e76e0c")
        {
        }

        /// <summary>
        ///setting dispaly model node
        /// </summary>
        /// <param name="pDisplayModelNode">the top display model node. type is CYlmnPTRN</param>
        public virtual void SetDisplayModelNode(ref object pDisplayModelNode)
        {
            // ocx is null until the control has been created and attached. This check raises
            // InvalidActiveXStateException in place of a NullReferenceException when a call
            // arrives too early. Every method below repeats the same guard.
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetDisplayModelNode", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetDisplayModelNode(ref pDisplayModelNode);
        }

        /// <summary>
        ///render and realize the view museet
        /// </summary>
        public virtual void RenderView()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RenderView", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.RenderView();
        }

        /// <summary>
        ///get current model view matrrix
        /// </summary>
        /// <param name="pdRMat">a 16-element array of 4x4 model view rotation ma</param>
        /// <param name="pdTMat">a 4-element array of 1x4 model view transaltion m</param>
        /// <param name="pdDist">the model view distance, &lt;=0 if the view is in or</param>
        public virtual void GetModelViewMatrix(ref double pdRMat, ref double pdTMat, ref double pdDist)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetModelViewMatrix", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.GetModelViewMatrix(ref pdRMat, ref pdTMat, ref pdDist);
        }

        /// <summary>
        ///setting the model view matrix
        /// </summary>
        /// <param name="pdRMat">a 16-element array of 4x4 model view rotation ma</param>
        /// <param name="pdTMat">a 4-element array of 1x4 model view transaltion m</param>
        /// <param name="dDist">the model view distance, &lt;=0 if the view is in o</param>
        public virtual void SetModelViewMatrix(ref double pdRMat, ref double pdTMat, double dDist)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetModelViewMatrix", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetModelViewMatrix(ref pdRMat, ref pdTMat, dDist);
        }

        /// <summary>
        ///set standard view
        /// </summary>
        /// <param name="sViewType">the view orientation, 0 - default isometric view,</param>
        public virtual void SetStandardView(short sViewType)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetStandardView", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetStandardView(sViewType);
        }

        /// <summary>
        ///polyhedral scene (Not implementation)
        /// </summary>
        /// <param name="lScene">a CYlmnPTRN_polyhedra_scene type's smart_ptr</param>
        public virtual void GetScene(ref int lScene)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetScene", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.GetScene(ref lScene);
        }

        public virtual void ViewSTLFile(string pSTLFileName)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ViewSTLFile", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.ViewSTLFile(pSTLFileName);
        }

        /// <summary>
        ///show or not the coordinate system triad
        /// </summary>
        /// <param name="bFlag">true - show, false - not</param>
        public virtual void SetCSYSDisplayFlag(bool bFlag)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetCSYSDisplayFlag", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetCSYSDisplayFlag(bFlag);
        }

        /// <summary>
        ///set the 3d view background color
        /// </summary>
        /// <param name="lColorRef">background color reference.Bits: 0to7:red, 8to</param>
        public virtual void SetBackgroundColor(int lColorRef)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetBackgroundColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetBackgroundColor(lColorRef);
        }

        /// <summary>
        ///true - enable the view picking and highlighting; false - not 
        /// </summary>
        public virtual void EnablePicking(bool bFlag)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnablePicking", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.EnablePicking(bFlag);
        }

        /// <summary>
        ///setting view point
        /// </summary>
        /// <param name="pPt">the view point (1X3) in current coordinate system</param>
        public virtual void SetViewPoint(ref double pPt)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetViewPoint", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetViewPoint(ref pPt);
        }

        /// <summary>
        ///setting view orientation IJK
        /// </summary>
        /// <param name="sOrientation"> 0 -> XY Plane,up; 1 -> YX Plane,down; 2 - ></param>
        /// <param name="dBedAngle">the bed angle, used only when sOrientation is</param>
        public virtual void SetViewOrientation(short sOrientation, double dBedAngle)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetViewOrientation", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetViewOrientation(sOrientation, dBedAngle);
        }

        /// <summary>
        ///setting view projection type
        /// </summary>
        /// <param name="sPrjType">0 - perspective; 1 - orthogonal</param>
        public virtual void SetViewProjectionType(short sPrjType)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetViewProjectionType", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetViewProjectionType(sPrjType);
        }

        /// <summary>
        ///realize the OpenSceneDraw render surface
        /// </summary>
        public virtual void RealizeOSGRenderSurface()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RealizeOSGRenderSurface", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.RealizeOSGRenderSurface();
        }

        /// <summary>
        ///setting the machine number for computing the correct spindle world matrix
        /// </summary>
        /// <param name="lMachineNumber">the machine number, 1 or above</param>
        public virtual void SetMachineNumber(int lMachineNumber)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetMachineNumber", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetMachineNumber(lMachineNumber);
        }

        /// <summary>
        ///specify the surface set to be drawn. used in simulation for display and cutting
        /// </summary>
        /// <param name="bDrawing">0 - the first surface set for current NC operatio</param>
        /// <param name="bDisableDraw">0 - the first is not to be redrawn when the second</param>
        public virtual void SetDrawingFlag(ref object bDrawing, ref object bDisableDraw)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetDrawingFlag", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetDrawingFlag(ref bDrawing, ref bDisableDraw);
        }

        /// <summary>
        ///initialize the drawing flag
        /// </summary>
        public virtual void InitDrawingFlag()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("InitDrawingFlag", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.InitDrawingFlag();
        }

        /// <summary>
        ///set if display tool faces outside the view frustum sides.
        /// </summary>
        /// <param name="bFlag">0 - draw tool faces even outside the view frustum s</param>
        public virtual void SetViewFrustumSideCulling(int bFlag)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetViewFrustumSideCulling", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetViewFrustumSideCulling(bFlag);
        }

        /// <summary>
        ///set if enable using ESPRIT-axes color configure instead of the default code
        /// </summary>
        /// <param name="bFlag">false - default code</param>
        public virtual void EnableEspritAxesColor(int bFlag)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("EnableEspritAxesColor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.EnableEspritAxesColor(bFlag);
        }

        protected override void CreateSink()
        {
            try
            {
                this.eventMulticaster = new AxMcSimViewXForESPRITEventMulticaster(this);
                // This uses ocx, so it depends on AttachInterfaces having set it first. If ocx is
                // null, the cookie constructor throws, the catch swallows it, and cookie stays
                // null with no events connected.
                this.cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(McSimViewXForESPRITLib._DMcSimViewXForESPRITEvents));
            }
            catch (System.Exception)
            {
            }
        }

        protected override void DetachSink()
        {
            try
            {
                // If CreateSink failed, cookie is null here. The resulting exception is caught, so
                // detaching never throws out of this method.
                this.cookie.Disconnect();
            }
            catch (System.Exception)
            {
            }
        }

        protected override void AttachInterfaces()
        {
            try
            {
                // Any failure to get the control's interface is swallowed here and leaves ocx
                // null. Every wrapper method then throws InvalidActiveXStateException, so an
                // attach failure only shows up at the first call.
                this.ocx = ((McSimViewXForESPRITLib._DMcSimViewXForESPRIT)(this.GetOcx()));
            }
            catch (System.Exception)
            {
            }
        }
    }

    /// <summary>
    ///Event multicaster class created by the ActiveX control import utility. This class reroutes all events
    ///from the ActiveX control to .NET delegates.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxMcSimViewXForESPRITEventMulticaster : McSimViewXForESPRITLib._DMcSimViewXForESPRITEvents
    {
        private AxMcSimViewXForESPRIT parent;

        /// <summary>
        /// The owning control is kept so events received from the ActiveX control can be routed to
        /// it.
        /// </summary>
        public AxMcSimViewXForESPRITEventMulticaster(AxMcSimViewXForESPRIT parent)
        {
            this.parent = parent;
        }
    }
}
