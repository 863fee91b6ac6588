/*
 * Provides the Visual Basic style My shortcuts for this WPF application: Application, Computer,
 * User, Log and Windows. Windows returns a MyWindows object whose per-window properties create
 * each window on first read and keep returning that same instance until the property is set to
 * null. Creation goes through Create__Instance__, which keeps a per-thread table of window types
 * under construction so a window's own constructor cannot reach itself through My.Windows.
 * Resetting goes through Dispose__Instance__, which only drops the cached reference. Computer,
 * User, Log and the MyWindows object come from static ThreadSafeObjectProvider fields through
 * GetInstance.
 */
namespace My
{
    /// <summary>
    /// This module enables intellisense for objects added to the My namespace.
    /// </summary>
    [global::Microsoft.VisualBasic.HideModuleName]
    [global::Microsoft.VisualBasic.CompilerServices.StandardModule()]
    internal sealed class MyWpfExtension
    {
        /// <summary>
        /// Holds one cached instance per window type. The MyGroupCollection attribute names
        /// System.Windows.Window as the grouped base type and gives the create and dispose method
        /// names used below; each window still has its own field and hand-written property here, so
        /// a new window type needs both added.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
        [global::Microsoft.VisualBasic.MyGroupCollection("System.Windows.Window", "Create__Instance__", "Dispose__Instance__", "My.MyWpfExtenstionModule.Windows")]
        internal sealed class MyWindows
        {
            /// <summary>
            /// Types of windows whose constructors are running on the current thread. ThreadStatic
            /// gives each thread its own table, which starts null on every thread and is created
            /// lazily by Create__Instance__; the stored values are always null, and only the keys
            /// matter.
            /// </summary>
            [global::System.ThreadStatic]
            private static global::System.Collections.Hashtable s_WindowBeingCreated;

            /// <summary>
            /// Cached window instances, one per property below; null means the window has not been
            /// created yet or was reset by setting its property to null. They are public but hidden
            /// from IntelliSense.
            /// </summary>
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.ChangeLengthPipeOrDuct m_ChangeLengthPipeOrDuct;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.ComboBoxTest m_ComboBoxTest;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.CutFitting m_CutFitting;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.CutFittings m_CutFittings;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.DataTemplateListView m_DataTemplateListView;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.DimGaz m_DimGaz;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::GroupeBox m_GroupeBox;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.ListCross m_ListCross;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.ListDucts m_ListDucts;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.ListFamilies m_ListFamilies;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.ListFamiliesValidity m_ListFamiliesValidity;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.ListPipes m_ListPipes;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.ListTee m_ListTee;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.ListUnion m_ListUnion;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.LogFileUpgrade m_LogFileUpgrade;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.NumericDialog m_NumericDialog;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.PreferencePipes m_PreferencePipes;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.ProgressStatusUI m_ProgressStatusUI;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.RotateFitting m_RotateFitting;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.TextBlockMultiLine m_TextBlockMultiLine;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.X_Diameter m_X_Diameter;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.X_TypesUnion m_X_TypesUnion;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.X_UnionMayBe m_X_UnionMayBe;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.X_UnionWith m_X_UnionWith;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.XcIndexAssigner m_XcIndexAssigner;
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public global::Gravity.WPF.XcUnionAssigner m_XcUnionAssigner;

            /// <summary>
            /// Returns the cached instance if there is one; otherwise it constructs a new T with
            /// its parameterless constructor, and the caller stores the result back into the field,
            /// which is how the cache gets filled. Example: the first read of ListPipes passes
            /// null, registers ListPipes in the table, builds the window, unregisters it and
            /// returns it; the second read passes that instance and gets it straight back.
            /// </summary>
            [global::System.Diagnostics.DebuggerHidden()]
            private static T Create__Instance__<T>(T Instance) where T : global::System.Windows.Window, new()
            {
                // A window that is already cached is returned without touching the table, so
                // ordinary repeated reads cost nothing extra.
                if (Instance != null)
                {
                    return Instance;
                }

                // A non-null table with T in it means this call comes from inside T's own
                // constructor, where the field is still null; without the check the getter would
                // start a second construction of T and recurse. Different types may nest, so
                // window A's constructor can still read window B.
                if (s_WindowBeingCreated != null)
                {
                    if (s_WindowBeingCreated.ContainsKey(typeof(T)))
                    {
                        throw new global::System.InvalidOperationException("The window cannot be accessed via My.Windows from the Window constructor.");
                    }
                }
                else
                {
                    // This is the first creation on this thread, so the table is built only now.
                    s_WindowBeingCreated = new global::System.Collections.Hashtable();
                }

                // Registering T before calling its constructor is what lets the check above catch
                // re-entry; ContainsKey ran first, so Add cannot meet a duplicate key here.
                s_WindowBeingCreated.Add(typeof(T), null);
                try
                {
                    // new T() runs the window's constructor, which may itself read other
                    // My.Windows properties; that is why T stays registered until it returns.
                    return new T();
                }
                finally
                {
                    // Runs whether or not the constructor throws, so a failed construction leaves
                    // no stale key and a later read can try again instead of being refused as
                    // re-entry.
                    s_WindowBeingCreated.Remove(typeof(T));
                }
            }

            /// <summary>
            /// Only clears the caller's reference, which is passed by ref so the backing field
            /// itself becomes null; the window object is not closed or otherwise touched here, and
            /// the next read of the property builds a fresh instance.
            /// </summary>
            [global::System.Diagnostics.DebuggerHidden()]
            private void Dispose__Instance__<T>(ref T instance) where T : global::System.Windows.Window
            {
                instance = null;
            }

            [global::System.Diagnostics.DebuggerHidden()]
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public MyWindows()
            {
            }

            /// <summary>
            /// Forwards to the base implementation unchanged; the only difference from the
            /// inherited member is the EditorBrowsable attribute, which hides it from IntelliSense.
            /// GetHashCode and ToString below follow the same pattern.
            /// </summary>
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public override bool Equals(object o)
            {
                return base.Equals(o);
            }

            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public override int GetHashCode()
            {
                return base.GetHashCode();
            }

            /// <summary>
            /// Hides object.GetType with new rather than overriding it, so only calls made through
            /// a MyWindows-typed reference reach this version; it always returns the MyWindows
            /// type.
            /// </summary>
            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            internal new global::System.Type GetType()
            {
                return typeof(global::My.MyWpfExtension.MyWindows);
            }

            [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
            public override string ToString()
            {
                return base.ToString();
            }

            /// <summary>
            /// Reading this property assigns the result of Create__Instance__ back into the field,
            /// so the first read creates the window and every later read returns the same one until
            /// it is reset.
            /// </summary>
            public global::Gravity.WPF.ChangeLengthPipeOrDuct ChangeLengthPipeOrDuct
            {
                get
                {
                    m_ChangeLengthPipeOrDuct = Create__Instance__(m_ChangeLengthPipeOrDuct);
                    return m_ChangeLengthPipeOrDuct;
                }
                // Only null is accepted, and it resets the cache. Assigning the current instance,
                // or null when the field is already null, does nothing; any other window throws
                // ArgumentException; null clears the field so the next read builds a new window.
                set
                {
                    // This is a reference comparison, not Equals, so only the exact cached object
                    // counts as unchanged.
                    if (object.ReferenceEquals(value, m_ChangeLengthPipeOrDuct))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    // Reached only with a null value and a non-null field, since equal references
                    // have already returned above.
                    Dispose__Instance__(ref m_ChangeLengthPipeOrDuct);
                }
            }

            /// <summary>
            /// Same lazy pattern for ComboBoxTest: the getter only constructs the window and does
            /// not show it, so showing it is left to the caller.
            /// </summary>
            public global::Gravity.WPF.ComboBoxTest ComboBoxTest
            {
                get
                {
                    m_ComboBoxTest = Create__Instance__(m_ComboBoxTest);
                    return m_ComboBoxTest;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_ComboBoxTest))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_ComboBoxTest);
                }
            }

            /// <summary>
            /// CutFitting, like every window here, must have a public parameterless constructor,
            /// because Create__Instance__ carries the new() constraint.
            /// </summary>
            public global::Gravity.WPF.CutFitting CutFitting
            {
                get
                {
                    m_CutFitting = Create__Instance__(m_CutFitting);
                    return m_CutFitting;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_CutFitting))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_CutFitting);
                }
            }

            /// <summary>
            /// CutFittings is a separate type from CutFitting above, with its own field and cache
            /// entry, so resetting one leaves the other cached.
            /// </summary>
            public global::Gravity.WPF.CutFittings CutFittings
            {
                get
                {
                    m_CutFittings = Create__Instance__(m_CutFittings);
                    return m_CutFittings;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_CutFittings))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_CutFittings);
                }
            }

            /// <summary>
            /// Reading DataTemplateListView from inside the DataTemplateListView constructor throws
            /// InvalidOperationException, because the type is still registered in the per-thread
            /// table.
            /// </summary>
            public global::Gravity.WPF.DataTemplateListView DataTemplateListView
            {
                get
                {
                    m_DataTemplateListView = Create__Instance__(m_DataTemplateListView);
                    return m_DataTemplateListView;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_DataTemplateListView))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_DataTemplateListView);
                }
            }

            /// <summary>
            /// For DimGaz, setting the property to any window other than the cached one throws
            /// ArgumentException, even when it is another DimGaz instance.
            /// </summary>
            public global::Gravity.WPF.DimGaz DimGaz
            {
                get
                {
                    m_DimGaz = Create__Instance__(m_DimGaz);
                    return m_DimGaz;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_DimGaz))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_DimGaz);
                }
            }

            /// <summary>
            /// GroupeBox lives in the global namespace, not Gravity.WPF, but it is cached and reset
            /// the same way as the other windows.
            /// </summary>
            public global::GroupeBox GroupeBox
            {
                get
                {
                    m_GroupeBox = Create__Instance__(m_GroupeBox);
                    return m_GroupeBox;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_GroupeBox))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_GroupeBox);
                }
            }

            /// <summary>
            /// After ListCross is set to null, the old window object is left as it is; the next
            /// read constructs a new ListCross.
            /// </summary>
            public global::Gravity.WPF.ListCross ListCross
            {
                get
                {
                    m_ListCross = Create__Instance__(m_ListCross);
                    return m_ListCross;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_ListCross))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_ListCross);
                }
            }

            /// <summary>
            /// ListDucts is cached per MyWindows object, so its lifetime follows whatever instance
            /// the Windows provider returns.
            /// </summary>
            public global::Gravity.WPF.ListDucts ListDucts
            {
                get
                {
                    m_ListDucts = Create__Instance__(m_ListDucts);
                    return m_ListDucts;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_ListDucts))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_ListDucts);
                }
            }

            /// <summary>
            /// The ListFamilies getter writes the field on every read, even when the cached
            /// instance comes straight back unchanged.
            /// </summary>
            public global::Gravity.WPF.ListFamilies ListFamilies
            {
                get
                {
                    m_ListFamilies = Create__Instance__(m_ListFamilies);
                    return m_ListFamilies;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_ListFamilies))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_ListFamilies);
                }
            }

            /// <summary>
            /// If the ListFamiliesValidity constructor throws, the field stays null and the type is
            /// unregistered, so the next read tries to build it again.
            /// </summary>
            public global::Gravity.WPF.ListFamiliesValidity ListFamiliesValidity
            {
                get
                {
                    m_ListFamiliesValidity = Create__Instance__(m_ListFamiliesValidity);
                    return m_ListFamiliesValidity;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_ListFamiliesValidity))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_ListFamiliesValidity);
                }
            }

            /// <summary>
            /// ListPipes follows the example traced under Create__Instance__: null field, register,
            /// construct, unregister, store.
            /// </summary>
            public global::Gravity.WPF.ListPipes ListPipes
            {
                get
                {
                    m_ListPipes = Create__Instance__(m_ListPipes);
                    return m_ListPipes;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_ListPipes))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_ListPipes);
                }
            }

            /// <summary>
            /// ListTee can be read from within another window's constructor, since the re-entry
            /// check only refuses the type that is being built.
            /// </summary>
            public global::Gravity.WPF.ListTee ListTee
            {
                get
                {
                    m_ListTee = Create__Instance__(m_ListTee);
                    return m_ListTee;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_ListTee))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_ListTee);
                }
            }

            /// <summary>
            /// Setting ListUnion to null when it was never created returns at the reference check
            /// and does nothing.
            /// </summary>
            public global::Gravity.WPF.ListUnion ListUnion
            {
                get
                {
                    m_ListUnion = Create__Instance__(m_ListUnion);
                    return m_ListUnion;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_ListUnion))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_ListUnion);
                }
            }

            /// <summary>
            /// For LogFileUpgrade, the per-thread table only guards construction; the cached field
            /// itself is shared by everything holding this MyWindows object.
            /// </summary>
            public global::Gravity.WPF.LogFileUpgrade LogFileUpgrade
            {
                get
                {
                    m_LogFileUpgrade = Create__Instance__(m_LogFileUpgrade);
                    return m_LogFileUpgrade;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_LogFileUpgrade))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_LogFileUpgrade);
                }
            }

            /// <summary>
            /// NumericDialog is the same object on each read, so values set on it persist between
            /// uses until the property is reset to null.
            /// </summary>
            public global::Gravity.WPF.NumericDialog NumericDialog
            {
                get
                {
                    m_NumericDialog = Create__Instance__(m_NumericDialog);
                    return m_NumericDialog;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_NumericDialog))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_NumericDialog);
                }
            }

            /// <summary>
            /// PreferencePipes is reset by assigning null; assigning the cached instance itself is
            /// accepted and changes nothing.
            /// </summary>
            public global::Gravity.WPF.PreferencePipes PreferencePipes
            {
                get
                {
                    m_PreferencePipes = Create__Instance__(m_PreferencePipes);
                    return m_PreferencePipes;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_PreferencePipes))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_PreferencePipes);
                }
            }

            /// <summary>
            /// ProgressStatusUI gets no special handling: one cached instance, created on first
            /// read and reset by null.
            /// </summary>
            public global::Gravity.WPF.ProgressStatusUI ProgressStatusUI
            {
                get
                {
                    m_ProgressStatusUI = Create__Instance__(m_ProgressStatusUI);
                    return m_ProgressStatusUI;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_ProgressStatusUI))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_ProgressStatusUI);
                }
            }

            /// <summary>
            /// For RotateFitting, the ArgumentException text names Nothing, the Visual Basic word
            /// for null.
            /// </summary>
            public global::Gravity.WPF.RotateFitting RotateFitting
            {
                get
                {
                    m_RotateFitting = Create__Instance__(m_RotateFitting);
                    return m_RotateFitting;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_RotateFitting))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_RotateFitting);
                }
            }

            /// <summary>
            /// TextBlockMultiLine is cached like the rest; two reads return the identical
            /// reference, so ReferenceEquals on them is true.
            /// </summary>
            public global::Gravity.WPF.TextBlockMultiLine TextBlockMultiLine
            {
                get
                {
                    m_TextBlockMultiLine = Create__Instance__(m_TextBlockMultiLine);
                    return m_TextBlockMultiLine;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_TextBlockMultiLine))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_TextBlockMultiLine);
                }
            }

            /// <summary>
            /// In the X_Diameter getter, Create__Instance__ returns the existing field value when
            /// it is non-null, and otherwise a new X_Diameter.
            /// </summary>
            public global::Gravity.WPF.X_Diameter X_Diameter
            {
                get
                {
                    m_X_Diameter = Create__Instance__(m_X_Diameter);
                    return m_X_Diameter;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_X_Diameter))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_X_Diameter);
                }
            }

            /// <summary>
            /// X_TypesUnion is reset only through null; its getter may throw whatever its
            /// constructor throws, with the table entry already removed.
            /// </summary>
            public global::Gravity.WPF.X_TypesUnion X_TypesUnion
            {
                get
                {
                    m_X_TypesUnion = Create__Instance__(m_X_TypesUnion);
                    return m_X_TypesUnion;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_X_TypesUnion))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_X_TypesUnion);
                }
            }

            /// <summary>
            /// Reading X_UnionMayBe during its own construction is refused rather than returning
            /// the half-built window.
            /// </summary>
            public global::Gravity.WPF.X_UnionMayBe X_UnionMayBe
            {
                get
                {
                    m_X_UnionMayBe = Create__Instance__(m_X_UnionMayBe);
                    return m_X_UnionMayBe;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_X_UnionMayBe))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_X_UnionMayBe);
                }
            }

            /// <summary>
            /// X_UnionWith uses the same create-on-read, reset-on-null pair as the windows above.
            /// </summary>
            public global::Gravity.WPF.X_UnionWith X_UnionWith
            {
                get
                {
                    m_X_UnionWith = Create__Instance__(m_X_UnionWith);
                    return m_X_UnionWith;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_X_UnionWith))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_X_UnionWith);
                }
            }

            /// <summary>
            /// Once XcIndexAssigner is reset, the next read rebuilds it through a fresh call to its
            /// constructor.
            /// </summary>
            public global::Gravity.WPF.XcIndexAssigner XcIndexAssigner
            {
                get
                {
                    m_XcIndexAssigner = Create__Instance__(m_XcIndexAssigner);
                    return m_XcIndexAssigner;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_XcIndexAssigner))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_XcIndexAssigner);
                }
            }

            /// <summary>
            /// XcUnionAssigner is the last cached window; a new window type would get its field
            /// alongside the others and a property like this one.
            /// </summary>
            public global::Gravity.WPF.XcUnionAssigner XcUnionAssigner
            {
                get
                {
                    m_XcUnionAssigner = Create__Instance__(m_XcUnionAssigner);
                    return m_XcUnionAssigner;
                }
                set
                {
                    if (object.ReferenceEquals(value, m_XcUnionAssigner))
                        return;
                    if (value != null)
                        throw new global::System.ArgumentException("Property can only be set to Nothing");
                    Dispose__Instance__(ref m_XcUnionAssigner);
                }
            }
        }

        /// <summary>
        /// These are static providers for Computer, User, MyWindows and Log; the properties below
        /// read them only through GetInstance, and each provider is created once, when the class is
        /// first used.
        /// </summary>
        private static global::My.MyProject.ThreadSafeObjectProvider<global::Microsoft.VisualBasic.Devices.Computer> s_Computer = new global::My.MyProject.ThreadSafeObjectProvider<global::Microsoft.VisualBasic.Devices.Computer>();
        private static global::My.MyProject.ThreadSafeObjectProvider<global::Microsoft.VisualBasic.ApplicationServices.User> s_User = new global::My.MyProject.ThreadSafeObjectProvider<global::Microsoft.VisualBasic.ApplicationServices.User>();
        /// <summary>
        /// The MyWindows object, and with it every cached window field, is whatever this provider
        /// hands out from GetInstance.
        /// </summary>
        private static global::My.MyProject.ThreadSafeObjectProvider<global::My.MyWpfExtension.MyWindows> s_Windows = new global::My.MyProject.ThreadSafeObjectProvider<global::My.MyWpfExtension.MyWindows>();
        private static global::My.MyProject.ThreadSafeObjectProvider<global::Microsoft.VisualBasic.Logging.Log> s_Log = new global::My.MyProject.ThreadSafeObjectProvider<global::Microsoft.VisualBasic.Logging.Log>();

        /// <summary>
        /// Casts Application.Current through object to the project's global Application type; the
        /// cast throws InvalidCastException if the running application is of another type, and it
        /// returns null when there is no current application.
        /// </summary>
        internal static global::Application Application
        {
            get
            {
                return (global::Application)(object)global::System.Windows.Application.Current;
            }
        }

        /// <summary>
        /// Computer, User and Log each forward to their provider's GetInstance without any extra
        /// logic.
        /// </summary>
        internal static global::Microsoft.VisualBasic.Devices.Computer Computer
        {
            get
            {
                return s_Computer.GetInstance;
            }
        }

        internal static global::Microsoft.VisualBasic.ApplicationServices.User User
        {
            get
            {
                return s_User.GetInstance;
            }
        }

        internal static global::Microsoft.VisualBasic.Logging.Log Log
        {
            get
            {
                return s_Log.GetInstance;
            }
        }

        /// <summary>
        /// DebuggerHidden keeps the debugger from stepping into this getter.
        /// </summary>
        internal static global::My.MyWpfExtension.MyWindows Windows
        {
            [global::System.Diagnostics.DebuggerHidden()]
            get
            {
                return s_Windows.GetInstance;
            }
        }
    }
}
