/*
 * Shows a busy overlay and animation over a content control, and can export a snapshot of its
 * rendered template. Setting IsBusy suspends Tab navigation and either shows the indicator at once
 * or starts a dispatcher timer that shows it after DisplayAfter. Clearing IsBusy restores
 * navigation, queues focus to FocusTarget and hides the indicator. ProgressValue is coerced into
 * 0..1 and passed to the animation presenter as a DoubleAnimation whose length grows with the step
 * size and with what is left of the previous step. The presenter is rebuilt whenever Animation
 * changes or the template is applied, and the export routines walk the template by fixed child
 * indices.
 */
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Shapes;
using System.Windows.Threading;
using Infragistics.Controls.Interactions.Primitives;
using System;
using Infragistics.Shared;
using Infragistics.Windows.BusyIndicator;
using Infragistics.Windows.Internal;
using System.Windows.Media.Animation;
using System.Collections.Generic;

namespace Infragistics.Controls.Interactions
{
    #region XamBusyIndicator

    /// <summary>
    /// XamBusyIndicator for Silverlight/WPF is a system feedback control you can use to display when a system is either busy or making lengthy call outs for information.
    /// </summary>
    public partial class XamBusyIndicator : System.Windows.Controls.ContentControl
    {
        #region Members

        /// <summary>
        /// Delays showing the indicator during each busy period. It is created in the constructor,
        /// and its Interval follows DisplayAfter. OnIsBusyChanged attaches the tick handler and
        /// starts the timer; OnDisplayAfterTimerTick stops it and detaches that handler.
        /// </summary>
        private DispatcherTimer _displayAfterTimer;
        /// <summary>
        /// Presenter built from Animation by CreateAnimationPresenter and mirrored into the
        /// read-only AnimationPresenter property. It is null whenever Animation is null, and then
        /// progress updates have nothing to drive.
        /// </summary>
        private BusyAnimationPresenter _animationPresenter;
        /// <summary>
        /// Duration given to the last progress animation started while the indicator was visible.
        /// TimeSpan.Zero means no earlier animation is tracked. It is reset when the presenter is
        /// rebuilt and when a progress change arrives while the indicator is hidden.
        /// </summary>
        private TimeSpan _previousTimeSpan;
        /// <summary>
        /// Time at which the last visible progress animation started. It is read together with
        /// _previousTimeSpan to work out how much of that animation is still running when the next
        /// step arrives.
        /// </summary>
        private DateTime _previousStamp;
        /// <summary>
        /// Tab navigation mode the control had when it became busy. It is captured just before
        /// navigation is switched to None and written back when IsBusy goes false.
        /// </summary>
        private KeyboardNavigationMode defaultMode;
        /// <summary>
        /// ThreadStatic gives each thread its own copy of the field, and the initializer does not
        /// run again for later threads. The field can therefore be null on any thread, which is why
        /// the IsTabStopDictionary getter creates the dictionary on demand.
        /// </summary>
        [ThreadStatic]
        private static Dictionary<Control, object> isTabStopDictionary = null;

        #endregion // Members

        #region Dependency Properties

        #region Animation

        private const string AnimationPropertyName = "Animation";

        /// <summary>
        /// Identifies the <see cref="Animation"/> dependency property.
        /// </summary>
        /// <value>The BusyAnimation to be displayed.</value>


        public static readonly DependencyProperty AnimationProperty = DependencyProperty.Register(
            AnimationPropertyName,
            typeof(BusyAnimation),
            typeof(XamBusyIndicator),
            new PropertyMetadata(
                BusyAnimations.SpinnerBars,
                delegate(DependencyObject d, DependencyPropertyChangedEventArgs e)
                {
                    // The callback is static, so the instance comes from d. Any change rebuilds
                    // the presenter, including a change to null, and the rebuild resets the
                    // progress timing and replays ProgressValue. The default animation is
                    // BusyAnimations.SpinnerBars, so a presenter exists once the template is
                    // applied even if Animation is never set.
                    XamBusyIndicator busyIndictor = (XamBusyIndicator)d;
                    busyIndictor.CreateAnimationPresenter();
                }));

        #endregion // Animation

        #region AnimationPresenter

        private const string AnimationPresenterPropertyName = "AnimationPresenter";

        /// <summary>
        /// Registered read-only, so only code that holds this key can write the value.
        /// CreateAnimationPresenter is the place in this class that writes it, which keeps the
        /// public property equal to _animationPresenter.
        /// </summary>
        private static readonly DependencyPropertyKey AnimationPresenterPropertyKey =
            DependencyProperty.RegisterReadOnly(AnimationPresenterPropertyName, typeof(BusyAnimationPresenter), typeof(XamBusyIndicator), new PropertyMetadata(null));

        /// <summary>
        /// Identifies the <see cref="AnimationPresenter"/> dependency property.
        /// </summary>
        /// <value>The presenter that is being currently used to display the Animation.</value>


        public static readonly DependencyProperty AnimationPresenterProperty = AnimationPresenterPropertyKey.DependencyProperty;

        #endregion // AnimationPresenter

        #region BusyContent

        /// <summary>
        /// BusyContent, BusyContentStringFormat, BusyContentTemplate and
        /// BusyContentTemplateSelector are registered without change callbacks. Setting any of them
        /// runs no logic in this class; they only store values on the control.
        /// </summary>
        private const string BusyContentPropertyName = "BusyContent";

        /// <summary>
        /// Identifies the <see cref="BusyContent"/> dependency property.
        /// </summary>
        /// <value>The object content of the Busy indicator to be displayed.</value>


        public static readonly DependencyProperty BusyContentProperty = DependencyProperty.Register(
            BusyContentPropertyName,
            typeof(object),
            typeof(XamBusyIndicator));

        #endregion // BusyContent

        #region BusyContentStringFormat

        private const string BusyContentStringFormatPropertyName = "BusyContentStringFormat";

        /// <summary>
        /// Identifies the <see cref="BusyContentStringFormat"/> dependency property.
        /// </summary>
        /// <value>The format string used to display the Content</value>


        public static readonly DependencyProperty BusyContentStringFormatProperty = DependencyProperty.Register(
            BusyContentStringFormatPropertyName,
            typeof(string),
            typeof(XamBusyIndicator));

        #endregion // BusyContentStringFormat

        #region BusyContentTemplate

        private const string BusyContentTemplatePropertyName = "BusyContentTemplate";

        /// <summary>
        /// Identifies the <see cref="BusyContentTemplate"/> dependency property.
        /// </summary>
        /// <value>The DataTemplate of the Busy Content to be displayed.</value>


        public static readonly DependencyProperty BusyContentTemplateProperty = DependencyProperty.Register(
            BusyContentTemplatePropertyName,
            typeof(DataTemplate),
            typeof(XamBusyIndicator),
            new PropertyMetadata(null));

        #endregion // BusyContentTemplate

        #region BusyContentTemplateSelector

        private const string BusyContentTemplateSelectorPropertyName = "BusyContentTemplateSelector";

        /// <summary>
        /// Identifies the <see cref="BusyContentTemplateSelector"/> dependency property.
        /// </summary>
        /// <value>
        /// The data template selector of the Busy Content to be displayed.
        /// </value>


        public static readonly DependencyProperty BusyContentTemplateSelectorProperty = DependencyProperty.Register(
            BusyContentTemplateSelectorPropertyName,
            typeof(DataTemplateSelector),
            typeof(XamBusyIndicator),
            new PropertyMetadata(null));

        #endregion // BusyContentTemplateSelector

        #region BusyIndicator

        private const string BusyIndicatorPropertyName = "BusyIndicator";

        /// <summary>
        /// Registered as an attached read-only property with
        /// FrameworkPropertyMetadataOptions.Inherits, so a value set on an indicator flows down the
        /// element tree to its descendants. An element outside any indicator reads the default,
        /// null.
        /// </summary>
        private static readonly DependencyPropertyKey BusyIndicatorPropertyKey = DependencyProperty.RegisterAttachedReadOnly(
            BusyIndicatorPropertyName,
            typeof(XamBusyIndicator),
            typeof(XamBusyIndicator),
            new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.Inherits));

        /// <summary>
        /// Identifies the attached <see cref="BusyIndicator"/> dependency property.
        /// </summary>
        /// <value>
        /// The <see cref="XamBusyIndicator"/> that contains the element.
        /// </value>


        public static readonly DependencyProperty BusyIndicatorProperty = BusyIndicatorPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the value of the <see cref="BusyIndicator"/> dependency property.
        /// </summary>
        /// <param name="obj">Specifies the element.</param>
        /// <returns>The <see cref="XamBusyIndicator"/> instance that contains the specified object.</returns>
        public static XamBusyIndicator GetBusyIndicator(DependencyObject obj)
        {
            // Returns the inherited value. Every indicator sets itself as the value in its
            // constructor, so an element inside one or more indicators gets the closest enclosing
            // indicator. The call needs a non-null obj.
            return (XamBusyIndicator)obj.GetValue(BusyIndicatorProperty);
        }

        /// <summary>
        /// Sets the value of the <see cref="BusyIndicator"/> dependency property.
        /// </summary>
        /// <param name="obj">Indicates the element.</param>
        /// <param name="value">The value to set.</param>
        internal static void SetBusyIndicator(DependencyObject obj, XamBusyIndicator value)
        {
            // Writes through the private key because the public identifier is read-only and cannot
            // be used with SetValue. In this class the constructor calls it, passing the control
            // as both target and value.
            obj.SetValue(BusyIndicatorPropertyKey, value);
        }

        #endregion // BusyIndicator

        #region DisplayAfter

        /// <summary>
        /// DisplayAfter defaults to one millisecond rather than zero. By default, becoming busy
        /// therefore goes through the timer in OnIsBusyChanged, and the indicator appears on a
        /// later dispatcher tick instead of synchronously.
        /// </summary>
        internal const string DisplayAfterPropertyName = "DisplayAfter";

        /// <summary>
        /// Identifies the <see cref="DisplayAfter"/> dependency property.
        /// </summary>
        /// <value>Indicates the amount of time to wait before displaying the busy indicator.</value>


        public static readonly DependencyProperty DisplayAfterProperty = DependencyProperty.Register(
            DisplayAfterPropertyName,
            typeof(TimeSpan),
            typeof(XamBusyIndicator),
            new PropertyMetadata(
                TimeSpan.FromMilliseconds(1),
                new PropertyChangedCallback(OnDisplayAfterChanged)));

        #endregion // DisplayAfter

        #region FocusTarget

        /// <summary>
        /// FocusTarget has no change callback. It is read only when IsBusy turns false, so changing
        /// it while busy takes effect at the moment the busy period ends.
        /// </summary>
        internal const string FocusTargetPropertyName = "FocusTarget";

        /// <summary>
        /// Identifies the <see cref="FocusTarget"/> dependency property.
        /// </summary>
        /// <value>The UIElement to get focus after the busy indicator has closed.</value>


        public static readonly DependencyProperty FocusTargetProperty = DependencyProperty.Register(
            FocusTargetPropertyName,
            typeof(UIElement),
            typeof(XamBusyIndicator),
            new PropertyMetadata(null));

        #endregion // FocusTarget

        #region IsBusy

        /// <summary>
        /// IsBusy defaults to false, so a new control starts idle. The property system calls
        /// OnIsBusyChanged only when the value really changes, so the busy and idle branches of
        /// that handler always alternate.
        /// </summary>
        private const string IsBusyPropertyName = "IsBusy";

        /// <summary>
        /// Identifies the <see cref="IsBusy"/> dependency property.
        /// </summary>
        /// <value>Indicates whether the element is currently in busy.</value>


        public static readonly DependencyProperty IsBusyProperty = DependencyProperty.Register(
            IsBusyPropertyName,
            typeof(bool),
            typeof(XamBusyIndicator),
            new PropertyMetadata(
                BooleanBoxes.False,
                new PropertyChangedCallback(OnIsBusyChanged)));

        #endregion // IsBusy

        #region IsIndeterminate

        /// <summary>
        /// IsIndeterminate defaults to true. Its callback forwards to a virtual method that is
        /// empty in this class, so the value has no effect here unless a subclass overrides that
        /// method.
        /// </summary>
        private const string IsIndeterminatePropertyName = "IsIndeterminate";

        /// <summary>
        /// Identifies the <see cref="IsIndeterminate"/> dependency property.
        /// </summary>

        public static readonly DependencyProperty IsIndeterminateProperty = DependencyProperty.Register(
            IsIndeterminatePropertyName,
            typeof(bool),
            typeof(XamBusyIndicator),
            new PropertyMetadata(BooleanBoxes.True, new PropertyChangedCallback(OnIsIndeterminateChanged)));




        #endregion // IsIndeterminate

        #region IsIndicatorVisible

        /// <summary>
        /// The public identifier allows reading and binding, but the CLR setter is private. In this
        /// class only OnIsBusyChanged and the timer tick change the value, and each change runs
        /// OnIsIndicatorVisibleChanged.
        /// </summary>
        internal const string IsIndicatorVisiblePropertyName = "IsIndicatorVisible";

        /// <summary>
        /// Identifies the <see cref="IsIndicatorVisible"/> dependency property.
        /// </summary>
        /// <value>
        /// Indicates whether the busy indicator is displayed.
        /// </value>

        public static readonly DependencyProperty IsIndicatorVisibleProperty = DependencyProperty.Register(
            IsIndicatorVisiblePropertyName,
            typeof(bool),
            typeof(XamBusyIndicator),
            new PropertyMetadata(
                BooleanBoxes.False,
                new PropertyChangedCallback(OnIsIndicatorVisibleChanged)));

        #endregion // IsIndicatorVisible

        #region OverlayStyle

        /// <summary>
        /// Identifies the <see cref="OverlayStyle"/> dependency property.
        /// </summary>
        /// <value>The Style to be used on the Overlay.</value>
        public static readonly DependencyProperty OverlayStyleProperty = DependencyProperty.Register(
            "OverlayStyle",
            typeof(Style),
            typeof(XamBusyIndicator));

        #endregion //OverlayStyle

        #region ProgressValue

        /// <summary>
        /// CoerceProgressValue keeps ProgressValue within MinProgressValue to MaxProgressValue, and
        /// reaching exactly MaxProgressValue raises ProgressCompleted.
        /// </summary>
        private const string ProgressValuePropertyName = "ProgressValue";

        /// <summary>
        /// Indicates the minimum allowed progress value.
        /// </summary>

        public const double MinProgressValue = 0;

        /// <summary>
        /// Indicates the maximum allowed progress value.
        /// </summary>

        public const double MaxProgressValue = 1;

        /// <summary>
        /// Identifies the <see cref="ProgressValue"/> dependency property.
        /// </summary>
        /// <value>
        /// Gets or sets the current progress value of the indeterminate bar. This is a dependency property.
        /// </value>


        public static readonly DependencyProperty ProgressValueProperty = DependencyProperty.Register(
            ProgressValuePropertyName,
            typeof(double),
            typeof(XamBusyIndicator),
            new PropertyMetadata(
                MinProgressValue,
                new PropertyChangedCallback(OnProgressValueChanged),
                new CoerceValueCallback(CoerceProgressValue)));

        #endregion // ProgressValue

        #endregion // Dependency Properties

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="XamBusyIndicator"/> class.
        /// </summary>
        public XamBusyIndicator()
        {
            // The timer is created once and reused for every busy period. It is not started here;
            // its Interval is set when DisplayAfter changes and again each time the control
            // becomes busy.
            this._displayAfterTimer = new DispatcherTimer();

            // Setting the inherited attached property on the control itself lets every descendant
            // call GetBusyIndicator to find this control.
            SetBusyIndicator(this, this);

            // Covers the case where IsBusy is already true when the control is loaded into a tree.
            // Focus handling then runs once the control is part of a live tree.
            this.Loaded += new RoutedEventHandler(OnXamBusyIndicatorLoaded);
        }

        private void OnXamBusyIndicatorLoaded(object sender, RoutedEventArgs e)
        {
            // Only the busy state is checked here, not IsIndicatorVisible. Focus is therefore
            // taken even while the DisplayAfter delay is still running.
            if (this.IsBusy)
            {
                this.FocusBusyIndicator();
            }
        }

        #endregion // Constructor

        #region Properties

        #region Public Properties

        #region Animation

        /// <summary>
        /// Gets or sets the animation to be used when the busy indicator is displayed.
        /// </summary>

        public BusyAnimation Animation
        {
            get
            {
                return (BusyAnimation)this.GetValue(AnimationProperty);
            }
            set
            {
                this.SetValue(AnimationProperty, value);
            }
        }

        #endregion // Animation

        #region AnimationPresenter

        /// <summary>
        /// Gets the presenter that is being currently used to play animation.
        /// </summary>
        /// <seealso cref="System.Windows.DependencyObject.SetValue(DependencyProperty,object)"/>
        /// <seealso cref="System.Windows.DependencyObject.GetValue(DependencyProperty)"/>

        public BusyAnimationPresenter AnimationPresenter
        {
            get
            {
                // Returns the value written through AnimationPresenterPropertyKey. It is null
                // until CreateAnimationPresenter has run and whenever Animation is null.
                return (BusyAnimationPresenter)this.GetValue(AnimationPresenterProperty);
            }
        }

        #endregion // AnimationPresenter


        #region BusyContent

        /// <summary>
        /// Gets or sets the object content of the Busy indicator to be displayed.  This is a dependency property.
        /// </summary>

        public object BusyContent
        {
            get
            {
                return this.GetValue(BusyContentProperty);
            }
            set
            {
                this.SetValue(BusyContentProperty, value);
            }
        }

        #endregion // BusyContent

        #region BusyContentStringFormat

        /// <summary>
        /// Gets or sets the format string used to display the Content.  This is a dependency property.
        /// </summary>

        public string BusyContentStringFormat
        {
            get
            {
                return (string)this.GetValue(BusyContentStringFormatProperty);
            }
            set
            {
                this.SetValue(BusyContentStringFormatProperty, value);
            }
        }

        #endregion // BusyContentStringFormat

        #region BusyContentTemplate

        /// <summary>
        /// Gets or sets the DataTemplate of the Busy Content to be displayed.  This is a dependency property.
        /// </summary>

        public DataTemplate BusyContentTemplate
        {
            get
            {
                return (DataTemplate)this.GetValue(BusyContentTemplateProperty);
            }
            set
            {
                this.SetValue(BusyContentTemplateProperty, value);
            }
        }

        #endregion // BusyContentTemplate

        #region BusyContentTemplateSelector

        /// <summary>
        /// Gets or sets the <see cref="DataTemplateSelector"/> used  to display the Busy Content.
        /// </summary>

        public DataTemplateSelector BusyContentTemplateSelector
        {
            get
            {
                return (DataTemplateSelector)this.GetValue(BusyContentTemplateSelectorProperty);
            }
            set
            {
                this.SetValue(BusyContentTemplateSelectorProperty, value);
            }
        }

        #endregion // BusyContentTemplateSelector

        #region DisplayAfter

        /// <summary>
        /// Gets or sets the amount of time to wait before displaying the busy indicator.  This is a dependency property.
        /// </summary>

        public TimeSpan DisplayAfter
        {
            get
            {
                return (TimeSpan)this.GetValue(DisplayAfterProperty);
            }
            set
            {
                this.SetValue(DisplayAfterProperty, value);
            }
        }

        /// <summary>
        /// Static change callback: it casts d and hands off to the virtual instance method, so
        /// subclasses can extend the reaction by overriding it.
        /// </summary>
        private static void OnDisplayAfterChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamBusyIndicator)d).OnDisplayAfterChanged(e);
        }

        /// <summary>
        /// Called when the value of the <see cref="XamBusyIndicator.DisplayAfter"/> property has changed.
        /// </summary>
        /// <param name="e">The <see cref="System.Windows.DependencyPropertyChangedEventArgs"/> instance containing the event data.</param>
        protected virtual void OnDisplayAfterChanged(DependencyPropertyChangedEventArgs e)
        {
            if (e.NewValue != e.OldValue)
            {
                // Keeps the timer's delay equal to DisplayAfter. OnIsBusyChanged also assigns
                // Interval before it starts the timer, so a value changed while idle is used on
                // the next busy period either way.
                this._displayAfterTimer.Interval = (TimeSpan)e.NewValue;
            }
        }
        #endregion // DisplayAfter

        #region FocusTarget

        /// <summary>
        /// Gets or sets the UIElement to get focus after the busy indicator has closed.
        /// </summary>
        /// <value>The UIElement to get focus.</value>

        public UIElement FocusTarget
        {
            get
            {
                return (UIElement)this.GetValue(FocusTargetProperty);
            }
            set
            {
                this.SetValue(FocusTargetProperty, value);
            }
        }

        #endregion // FocusTarget

        #region IsBusy

        /// <summary>
        /// Gets or sets whether the element is currently in busy.  This is a dependency property.
        /// </summary>

        public bool IsBusy
        {
            get
            {
                return (bool)this.GetValue(IsBusyProperty);
            }
            set
            {
                this.SetValue(IsBusyProperty, value);
            }
        }

        /// <summary>
        /// Static change callback that forwards to the virtual handler. The property system calls
        /// it only on an actual change of IsBusy, so the handler never sees true twice in a row.
        /// </summary>
        private static void OnIsBusyChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamBusyIndicator)d).OnIsBusyChanged(e);
        }

        /// <summary>
        /// Called when the value of the <see cref="XamBusyIndicator.IsBusy"/> property has changed.
        /// </summary>
        /// <param name="e">The <see cref="System.Windows.DependencyPropertyChangedEventArgs"/> instance containing the event data.</param>
        protected virtual void OnIsBusyChanged(DependencyPropertyChangedEventArgs e)
        {
            // Reads the new value from the property rather than from e. The two agree because the
            // callback runs after the new value has been stored.
            if (this.IsBusy)
            {
                // The key filter stays attached for the whole busy period but only swallows keys
                // once the indicator is visible. The idle branch detaches it with an equal
                // delegate, which removes this subscription.
                this.PreviewKeyDown += new KeyEventHandler(OnPreviewKeyDown);
                // The current mode must be saved before it is overwritten. Swapping these two
                // lines would store None and leave Tab navigation disabled after the busy period
                // ends.
                this.defaultMode = KeyboardNavigation.GetTabNavigation(this);
                // KeyboardNavigationMode.None stops Tab from cycling focus among the elements
                // inside the control for as long as it is busy.
                KeyboardNavigation.SetTabNavigation(this, KeyboardNavigationMode.None);

                // Only an exact zero skips the timer and shows the indicator synchronously. Any
                // positive delay, including the one-millisecond default, takes the timer path.
                if (this.DisplayAfter.Equals(TimeSpan.Zero))
                {
                    this.IsIndicatorVisible = true;
                }
                else
                {
                    // The tick handler is attached here and detached inside the tick itself, so a
                    // started timer reports to this handler and then lets go of it.
                    this._displayAfterTimer.Tick += new EventHandler(OnDisplayAfterTimerTick);
                    // Copies DisplayAfter into the timer again right before starting it, so the
                    // delay used is the current property value.
                    this._displayAfterTimer.Interval = this.DisplayAfter;
                    this._displayAfterTimer.Start();
                }
            }
            else
            {
                // Restores the Tab navigation mode saved when the control became busy.
                KeyboardNavigation.SetTabNavigation(this, this.defaultMode);
                this.PreviewKeyDown -= new KeyEventHandler(OnPreviewKeyDown);

                // Focus goes to FocusTarget before the indicator is hidden. The call only queues
                // the focus change on the dispatcher, so it actually happens after this handler
                // and the hide have finished.
                if (this.FocusTarget != null)
                {
                    FocusTargetUIElement(this.FocusTarget);
                }

                // Hiding goes through the private setter and so through
                // OnIsIndicatorVisibleChanged, which raises its event and snaps the presenter's
                // animated value. If the delay timer never fired, the value is already false and
                // the property system reports no change.
                this.IsIndicatorVisible = false;
            }

            // Raised for both transitions after the indicator state has been updated. When
            // DisplayAfter is zero, handlers already see IsIndicatorVisible true; on leaving busy
            // they already see it false.
            this.RaiseIsBusyChangedEvent();
        }

        #endregion // IsBusy

        #region IsIndeterminate

        /// <summary>
        /// Gets or sets a value indicating whether the value should be determined by the animation.  If true, the value of the IndicatorBar's Value property will be ignored.
        /// </summary>

        public bool IsIndeterminate
        {
            get
            {
                return (bool)this.GetValue(IsIndeterminateProperty);
            }
            set
            {
                this.SetValue(IsIndeterminateProperty, value);
            }
        }

        /// <summary>
        /// Handles the change of IsIndeterminate property. Executes the OnIsIndeterminateChanged instance method on the invocated element.
        /// </summary>
        /// <param name="d">Element that invocates the event.</param>
        /// <param name="e">Specifies the event arguments of the invoked.</param>
        private static void OnIsIndeterminateChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamBusyIndicator)d).OnIsIndeterminateChanged((bool)e.OldValue, (bool)e.NewValue);
        }

        /// <summary>
        /// Override to implement any additional behavior neccessary when the IsIndeterminate property changes.
        /// </summary>
        /// <param name="oldValue">Old value of the IsIndeterminate property.</param>
        /// <param name="newValue">New value of the IsIndeterminate property.</param>
        protected virtual void OnIsIndeterminateChanged(bool oldValue, bool newValue)
        {
        }
        #endregion // IsIndeterminate

        #region IsIndicatorVisible

        /// <summary>
        /// Gets a value indicating whether the busy indicator is displayed.
        /// </summary>

        public bool IsIndicatorVisible
        {
            get
            {
                return (bool)this.GetValue(IsIndicatorVisibleProperty);
            }
            private set
            {
                // SetCurrentValue changes the effective value without replacing a binding or
                // another value source on the property. A binding set on IsIndicatorVisible
                // therefore stays in place across these changes.
                this.SetCurrentValue(IsIndicatorVisibleProperty, value);
            }
        }

        /// <summary>
        /// Handles the change of IsIndicatorVisible property. Executes the OnIsIndicatorVisibleChanged instance method on the invocated element.
        /// </summary>
        /// <param name="d">Element that invocates the event.</param>
        /// <param name="e">Specifies the event arguments of the invoked.</param>
        private static void OnIsIndicatorVisibleChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamBusyIndicator)d).OnIsIndicatorVisibleChanged(e);
        }

        /// <summary>
        /// Override to implement any additional behavior neccessary when the IsIndicatorVisible property changes.
        /// </summary>
        /// <param name="e"><see cref="DependencyPropertyChangedEventArgs"/> instance containing the event data.</param>
        protected virtual void OnIsIndicatorVisibleChanged(DependencyPropertyChangedEventArgs e)
        {
            // The event is raised first, so handlers run before focus moves to the indicator and
            // before the presenter is refreshed.
            this.RaiseIsIndicatorVisibleChangedEvent();

            // Only showing the indicator pulls focus onto it. Hiding leaves focus to the
            // FocusTarget request that OnIsBusyChanged queued.
            if ((bool)e.NewValue)
            {
                this.FocusBusyIndicator();
            }

            if (this.AnimationPresenter != null)
            {
                // EnsureCurrentState runs on every visibility change, whether the indicator is
                // being shown or hidden.
                this.AnimationPresenter.EnsureCurrentState();
                // On hiding, a zero-length animation to ProgressValue replaces any progress tween
                // still running, so the animated value jumps to the stored value instead of
                // finishing its motion while hidden. For example, a tween from 0.2 to 0.6 that is
                // halfway done is cut off and the value becomes 0.6 at once.
                if (this.IsIndicatorVisible == false)
                {
                    DoubleAnimation animation = new DoubleAnimation(this.ProgressValue, TimeSpan.Zero);
                    // AnimationPresenter and _animationPresenter refer to the same object, because
                    // CreateAnimationPresenter sets both together. SnapshotAndReplace discards the
                    // running clock in favour of this instant one.
                    this._animationPresenter.BeginAnimation(BusyAnimationPresenter.AnimatedProgressValueProperty, animation, HandoffBehavior.SnapshotAndReplace);
                }
            }
        }

        #endregion // IsIndicatorVisible

        #region OverlayStyle
        /// <summary>
        /// Gets or sets the style that is applied to the overlay rectangle which covers the contents of the control.
        /// </summary>
        [Bindable(true)]

        public Style OverlayStyle
        {
            get
            {
                return (Style)this.GetValue(OverlayStyleProperty);
            }

            set
            {
                this.SetValue(OverlayStyleProperty, value);
            }
        }
        #endregion // OverlayStyle

        #region ProgressValue

        /// <summary>
        /// Coercion runs before the value is stored and before OnProgressValueChanged, so the
        /// change handler only sees rounded values within 0..1. The value is rounded to four
        /// decimals and then clamped: 0.123456 becomes 0.1235, 1.7 becomes 1, -0.3 becomes 0, and
        /// 0.99996 rounds to 1.0 and so counts as complete.
        /// </summary>
        private static object CoerceProgressValue(DependencyObject d, object value)
        {
            // A value that is not a double is returned unchanged. The property is typed double, so
            // values set through ProgressValue take the rounding branch.
            if (value != null && value is double)
            {
                // Rounding to four places lets OnProgressValueChanged test for exactly 1. An input
                // such as 0.99996 becomes 1.0 here and then passes the clamp unchanged.
                double coercedValue = Math.Round((double)value, 4);
                if (coercedValue < MinProgressValue)
                {
                    return MinProgressValue;
                }
                else if (coercedValue > MaxProgressValue)
                {
                    return MaxProgressValue;
                }
                return coercedValue;
            }
            return value;
        }

        /// <summary>
        /// Gets or sets the current progress value of the indeterminate bar. This is a dependency property.
        /// </summary>
        /// <seealso cref="IsIndeterminate"/>

        public double ProgressValue
        {
            get { return (double)this.GetValue(ProgressValueProperty); }
            set
            {
                this.SetValue(ProgressValueProperty, value);
            }
        }

        /// <summary>
        /// Unboxes both values for the typed virtual handler; coercion has already been applied to
        /// the new value.
        /// </summary>
        private static void OnProgressValueChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((XamBusyIndicator)d).OnProgressValueChanged((double)e.OldValue, (double)e.NewValue);
        }

        /// <summary>
        /// Called when the value of the <see cref="XamBusyIndicator.ProgressValue"/> property has changed.
        /// </summary>
        /// <param name="oldValue">The old value.</param>
        /// <param name="newValue">The new value.</param>
        protected virtual void OnProgressValueChanged(double oldValue, double newValue)
        {
            // The presenter animates from the value it currently shows toward newValue. oldValue
            // only sets the size of the step, so the duration is proportional to the distance
            // between the two stored values.
            this.UpdateAnimatedProgressValue(oldValue, newValue);

            // The exact comparison with 1 works because coercion rounds and clamps, which turns
            // nearby values into exactly 1. The event fires when the value changes to 1, and not
            // again while it stays at 1.
            if (newValue == 1)
            {
                this.RaiseProgressCompletedEvent();
            }
        }

        #endregion // ProgressValue

        #endregion

        #region Internal Properties

        /// <summary>
        /// Creates the dictionary lazily because the ThreadStatic field starts out null on each
        /// thread. The instance is then reused by later calls on the same thread.
        /// </summary>
        private static Dictionary<Control, object> IsTabStopDictionary
        {
            get
            {
                if (isTabStopDictionary == null)
                {
                    isTabStopDictionary = new Dictionary<Control, object>();
                }

                return isTabStopDictionary;
            }
        }

        #endregion // Internal Properties

        #endregion // Properties

        #region Methods

        /// <summary>
        /// Builds a presenter for the current Animation and publishes it. It is called when
        /// Animation changes and from OnApplyTemplate each time the template is applied.
        /// </summary>
        private void CreateAnimationPresenter()
        {
            // Clearing the old reference first means a null Animation leaves no stale presenter
            // behind, because the assignment below runs only when an animation exists.
            if (this._animationPresenter != null)
            {
                this._animationPresenter = null;
            }

            BusyAnimation animation = this.Animation;
            if (animation != null)
            {
                // The presenter comes from CreatePresenter on the current BusyAnimation rather
                // than being reused from the old one.
                this._animationPresenter = animation.CreatePresenter();
            }
            // Publishes the presenter, or null, through the read-only key so that
            // AnimationPresenter always matches the field.
            this.SetValue(AnimationPresenterPropertyKey, this._animationPresenter);
            // Resets the timing memory because the previous animation belonged to the discarded
            // presenter and must not lengthen the first step on the new one.
            this._previousTimeSpan = TimeSpan.Zero;
            // Replays the current ProgressValue as a step from 0. When visible, a value of 0.4
            // with an AnimationTotalDuration of 2000 ms gives an 800 ms animation. When hidden, or
            // with no presenter, the value is set at once or nothing happens.
            this.UpdateAnimatedProgressValue(0, this.ProgressValue);
        }

        /// <summary>
        /// Moves focus onto the control itself only when keyboard focus is already somewhere inside
        /// it. Focus is drawn off the covered content without being taken from elements elsewhere
        /// in the window.
        /// </summary>
        private void FocusBusyIndicator()
        {
            if (this.IsKeyboardFocusWithin)
            {
                this.Focus();
            }
        }

        private void FocusTargetUIElement(UIElement focusTarget)
        {
            // Focus is queued with BeginInvoke at Input priority on the target's own dispatcher
            // rather than set directly. It therefore runs after the current property change and
            // its handlers have completed.
            focusTarget.Dispatcher.BeginInvoke(System.Windows.Threading.DispatcherPriority.Input, new Action(() =>
                {
                    focusTarget.Focus();
                }));
        }

        /// <summary>
        /// Handles the delay tick. Stopping the timer first prevents further ticks. IsBusy is
        /// checked because it may have gone false during the delay, and in that case nothing is
        /// shown.
        /// </summary>
        private void OnDisplayAfterTimerTick(object sender, EventArgs e)
        {
            this._displayAfterTimer.Stop();
            if (this.IsBusy == true)
            {
                this.IsIndicatorVisible = true;
            }
            // Detaching here undoes the subscription made when the timer was started for this busy
            // period.
            this._displayAfterTimer.Tick -= new EventHandler(OnDisplayAfterTimerTick);
        }

        /// <summary>
        /// Marks Tab and the four arrow keys as handled in the preview phase, so they never reach
        /// the covered content while the indicator is shown. Other keys pass through, and so does
        /// every key during the DisplayAfter delay.
        /// </summary>
        private void OnPreviewKeyDown(object sender, KeyEventArgs e)
        {
            if (this.IsIndicatorVisible)
            {
                switch (e.Key)
                {
                    case Key.Tab:
                    case Key.Left:
                    case Key.Up:
                    case Key.Right:
                    case Key.Down:
                        e.Handled = true;
                        break;
                }
            }
        }


        /// <summary>
        /// Moves the presenter's animated progress toward newValue. While visible, the duration is
        /// the step size times AnimationTotalDuration plus what remains of the previous animation.
        /// With a 2000 ms total, a first step from 0 to 0.25 takes 500 ms. A step to 0.5 arriving
        /// 200 ms later adds the 300 ms still left, giving 800 ms. If it arrives 600 ms later,
        /// nothing is left and it takes 500 ms.
        /// </summary>
        private void UpdateAnimatedProgressValue(double oldValue, double newValue)
        {
            // Without a presenter there is nothing to animate. The value is still stored on the
            // control, and CreateAnimationPresenter replays it when a presenter is created.
            if (this._animationPresenter != null)
            {
                if (this.IsIndicatorVisible)
                {
                    // Distance in progress units, between 0 and 1 because both values are coerced.
                    // Direction does not matter, so a step back from 0.8 to 0.6 lasts as long as a
                    // step forward of 0.2.
                    double animationLength = Math.Abs(newValue - oldValue);
                    DateTime stamp = DateTime.Now;
                    // Time since the previous visible animation started; it is compared with that
                    // animation's duration to find its unfinished part.
                    TimeSpan span = stamp - this._previousStamp;
                    DoubleAnimation animation;
                    TimeSpan visualSpan;
                    // A zero previous duration means no earlier animation is tracked, because this
                    // is the first step, the presenter was rebuilt, or the last step ran while
                    // hidden. In that case only the step's own length is used.
                    if (this._previousTimeSpan != TimeSpan.Zero)
                    {
                        if (span >= this._previousTimeSpan) //if the timer ticked longer than the last animation length
                        {
                            //use just indicator animation length
                            span = TimeSpan.Zero;
                        }
                        else
                        {
                            // otherwise, subtract the timerTicked span
                            span = TimeSpan.FromMilliseconds((this._previousTimeSpan.TotalMilliseconds - span.TotalMilliseconds));
                        }
                        // Adding the remainder makes the new animation end one step length after
                        // the previous one would have ended. Quick successive updates therefore
                        // stretch the motion instead of cutting it short.
                        visualSpan = TimeSpan.FromMilliseconds((animationLength * this._animationPresenter.AnimationTotalDuration.TimeSpan.TotalMilliseconds) + span.TotalMilliseconds);
                        animation = new DoubleAnimation(newValue, visualSpan);
                    }
                    else
                    {
                        visualSpan = TimeSpan.FromMilliseconds(animationLength * this._animationPresenter.AnimationTotalDuration.TimeSpan.TotalMilliseconds);
                        animation = new DoubleAnimation(newValue, visualSpan);
                    }

                    // Both timing values are recorded only on the visible path. The hidden path
                    // clears the duration instead, so timing never carries across a hidden period.
                    this._previousStamp = stamp;
                    this._previousTimeSpan = visualSpan;

                    // Uses the default handoff, which replaces any animation running on
                    // AnimatedProgressValue and starts from its current animated value.
                    this._animationPresenter.BeginAnimation(BusyAnimationPresenter.AnimatedProgressValueProperty, animation);
                }
                else
                {
                    // While hidden, the value is applied instantly and the timing memory is
                    // cleared. The first step after the indicator reappears is then sized only by
                    // its own distance.
                    this._previousTimeSpan = TimeSpan.Zero;
                    this._animationPresenter.BeginAnimation(BusyAnimationPresenter.AnimatedProgressValueProperty, new DoubleAnimation(newValue, TimeSpan.Zero));
                }
            }
        }

        #endregion // Methods

        #region Events
        #region IsBusyChanged

        /// <summary>
        /// Event will be raised when the value of the IsBusy DependencyProperty has been changed.
        /// </summary>
        /// <seealso cref="IsBusyChangedEvent"/>
        /// <seealso cref="XamBusyIndicator.IsBusy"/>
        public event RoutedEventHandler IsBusyChanged
        {
            // Handlers are stored by the routed-event system rather than in a delegate field.
            // Because the event bubbles, ancestors can also handle it.
            add { this.AddHandler(IsBusyChangedEvent, value); }
            remove { this.RemoveHandler(IsBusyChangedEvent, value); }
        }

        /// <summary>
        /// Raises the <see cref="XamBusyIndicator.IsBusyChangedEvent"/> routed event of this object, if the routed event has one or more subscribers.
        /// </summary>

        private void RaiseIsBusyChangedEvent()
        {
            // Raised with this control as the source. When nobody has subscribed, RaiseEvent finds
            // no handlers and returns.
            RoutedEventArgs args = new RoutedEventArgs(IsBusyChangedEvent);
            this.RaiseEvent(args);
        }
        #endregion // IsBusyChanged

        #region IsIndicatorVisibleChanged

        /// <summary>
        /// Event will be raised when the value of the IsIndicatorVisible DependencyProperty has been changed.
        /// </summary>
        /// <seealso cref="IsIndicatorVisibleChangedEvent"/>
        /// <seealso cref="XamBusyIndicator.IsIndicatorVisible"/>
        public event RoutedEventHandler IsIndicatorVisibleChanged
        {
            // Backed by the routed event IsIndicatorVisibleChangedEvent, which bubbles to
            // ancestors in the same way.
            add { this.AddHandler(IsIndicatorVisibleChangedEvent, value); }
            remove { this.RemoveHandler(IsIndicatorVisibleChangedEvent, value); }
        }

        /// <summary>
        /// Raises the <see cref="XamBusyIndicator.IsIndicatorVisibleChangedEvent"/> routed event of this object, if the routed event has one or more subscribers.
        /// </summary>

        private void RaiseIsIndicatorVisibleChangedEvent()
        {
            // Called first thing in OnIsIndicatorVisibleChanged, so it runs on every change of
            // IsIndicatorVisible in either direction.
            RoutedEventArgs args = new RoutedEventArgs(IsIndicatorVisibleChangedEvent);
            this.RaiseEvent(args);
        }

        #endregion // IsIndicatorVisibleChanged

        #region ProgressCompleted

        /// <summary>
        /// Occurs when the indeterminate progress bar has completed by reaching its maximum value.  Please see the IsIndeterminate for more information.
        /// </summary>
        public event RoutedEventHandler ProgressCompleted
        {
            // Backed by the bubbling routed event ProgressCompletedEvent.
            add { this.AddHandler(ProgressCompletedEvent, value); }
            remove { this.RemoveHandler(ProgressCompletedEvent, value); }
        }

        /// <summary>
        /// Raises the <see cref="XamBusyIndicator.ProgressCompletedEvent"/> routed event of this object, if the routed event has one or more subscribers.
        /// </summary>
        private void RaiseProgressCompletedEvent()
        {
            // Called from OnProgressValueChanged only when the coerced value changes to exactly 1.
            RoutedEventArgs args = new RoutedEventArgs(ProgressCompletedEvent);
            this.RaiseEvent(args);
        }

        #endregion // ProgressCompleted

        #endregion // Events

        #region Routed Events
        #region IsBusyChangedEvent
        /// <summary>
        /// Identifies the <see cref="IsBusyChanged"/> routed event.
        /// </summary>

        public static readonly RoutedEvent IsBusyChangedEvent = EventManager.RegisterRoutedEvent(
            "IsBusyChanged",
            RoutingStrategy.Bubble,
            typeof(RoutedEventHandler),
            typeof(XamBusyIndicator));
        #endregion // IsBusyChangedEvent
        #region IsIndicatorVisibleChangedEvent
        /// <summary>
        /// Identifies the <see cref="IsIndicatorVisibleChanged"/> routed event.
        /// </summary>

        public static readonly RoutedEvent IsIndicatorVisibleChangedEvent = EventManager.RegisterRoutedEvent(
            IsIndicatorVisiblePropertyName,
            RoutingStrategy.Bubble,
            typeof(RoutedEventHandler),
            typeof(XamBusyIndicator));

        #endregion // IsIndicatorVisibleChangedEvent

        #region ProgressCompletedEvent

        /// <summary>
        /// Identifies the <see cref="ProgressCompleted"/> routed event.
        /// </summary>

        public static readonly RoutedEvent ProgressCompletedEvent = EventManager.RegisterRoutedEvent(
            "ProgressCompleted",
            RoutingStrategy.Bubble,
            typeof(RoutedEventHandler),
            typeof(XamBusyIndicator));

        #endregion // ProgressCompletedEvent
        #endregion // Routed Events

        #region Static Ctor

        /// <summary>
        /// Overriding DefaultStyleKey makes the control look up a default style keyed by its own
        /// type. The type is also registered with the theme manager, and both steps run once per
        /// type before any instance exists.
        /// </summary>
        static XamBusyIndicator()
        {
            FrameworkElement.DefaultStyleKeyProperty.OverrideMetadata(
                typeof(XamBusyIndicator),
                new FrameworkPropertyMetadata(typeof(XamBusyIndicator)));

            Infragistics.Themes.ThemeManager.RegisterControl(typeof(XamBusyIndicator));
                        
        }
        #endregion // Static Ctor

        /// <summary>
        /// Builds a fresh snapshot of the rendered control. The animation argument chooses which
        /// animation-specific block is filled, independently of the Animation property. The
        /// template must already be applied and laid out, because every value comes from the live
        /// visual tree.
        /// </summary>
        public BusyIndicatorVisualData ExportVisualData( BusyIndicatorVisualData.AnimationType animation )
        {
            BusyIndicatorVisualData visualData = new BusyIndicatorVisualData();
            ExportViewShapes( visualData, animation );
            return visualData;
        }

        /// <summary>
        /// Fills the shared parts first. ExportAnimationVisualData must run before the switch,
        /// because each animation-specific exporter reads the presenter from
        /// busyIndicator.BusyAnimation.Content.
        /// </summary>
        private void ExportViewShapes( BusyIndicatorVisualData busyIndicator, BusyIndicatorVisualData.AnimationType animation )
        {
            // ActualWidth and ActualHeight stay zero until the first layout pass, so sizes in the
            // snapshot are only meaningful after the control has been measured and arranged.
            busyIndicator.Width = this.ActualWidth;
            busyIndicator.Height = this.ActualHeight;
            busyIndicator.Overlay = this.ExportOverlayRectangleVisualData();
            busyIndicator.Content = this.ExportContentBorderVisualData();
            busyIndicator.BusyContent = this.ExportBusyContentVisualData();
            busyIndicator.BusyAnimation = this.ExportAnimationVisualData();

            // One animation-specific field is set per call. An enum value without its own case
            // falls back to the spinner-bars export, the same as the explicit SpinnerBars case.
            switch ( animation )
            {
                case BusyIndicatorVisualData.AnimationType.Azure:
                    busyIndicator.AzureBusyAnimation = this.ExportAzureBusyAnimationVisualData( busyIndicator.BusyAnimation );
                    break;

                case BusyIndicatorVisualData.AnimationType.Gears:
                    busyIndicator.GearsBusyAnimation = this.ExportGearsBusyAnimationVisualData( busyIndicator.BusyAnimation );
                    break;

                case BusyIndicatorVisualData.AnimationType.ProgressBar:
                    busyIndicator.ProgressBarBusyAnimation = this.ExportProgressBarBusyAnimationVisualData( busyIndicator.BusyAnimation );
                    break;

                case BusyIndicatorVisualData.AnimationType.ProgressRing:
                    busyIndicator.ProgressRingBusyAnimation = this.ExportProgressRingBusyAnimationVisualData( busyIndicator.BusyAnimation );
                    break;

                case BusyIndicatorVisualData.AnimationType.SpinnerBalls:
                    busyIndicator.SpinnerBallsBusyAnimation = this.ExportSpinnerBallsBusyAnimationVisualData( busyIndicator.BusyAnimation );
                    break;

                case BusyIndicatorVisualData.AnimationType.SpinnerBars:
                    busyIndicator.SpinnerBarsBusyAnimation = this.ExportSpinnerBarsBusyAnimationVisualData( busyIndicator.BusyAnimation );
                    break;

                case BusyIndicatorVisualData.AnimationType.SpinnerBarsWave:
                    busyIndicator.SpinnerBarsWaveBusyAnimation = this.ExportSpinnerBarsWaveBusyAnimationVisualData( busyIndicator.BusyAnimation );
                    break;

                case BusyIndicatorVisualData.AnimationType.SpinnerSegment:
                    busyIndicator.SpinnerSegmentedBusyAnimation = this.ExportSpinnerSegmentedBusyAnimationVisualData( busyIndicator.BusyAnimation );
                    break;

                case BusyIndicatorVisualData.AnimationType.Custom:
                    busyIndicator.CustomBusyAnimation = this.ExportCustomBusyAnimationVisualData( busyIndicator.BusyAnimation );
                    break;

                default:
                    busyIndicator.SpinnerBarsBusyAnimation = this.ExportSpinnerBarsBusyAnimationVisualData( busyIndicator.BusyAnimation );
                    break;
            }
        }

        private BusyIndiatorOverlayRectangleVisualData ExportOverlayRectangleVisualData()
        {
            BusyIndiatorOverlayRectangleVisualData result = new BusyIndiatorOverlayRectangleVisualData();
            // Expects the template root's child at index 1 to be the overlay Rectangle. A template
            // with a different layout makes GetChild or the cast throw.
            Rectangle overlayRectangle = (Rectangle)(VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( this, 0 ), 1 ));

            result.Height = overlayRectangle.ActualHeight;
            result.Width = overlayRectangle.ActualWidth;
            result.Fill = overlayRectangle.Fill;
            result.Stroke = overlayRectangle.Stroke;
            result.StrokeThickness = overlayRectangle.StrokeThickness;
            result.Opacity = overlayRectangle.Opacity;
            result.Visibility = overlayRectangle.Visibility;

            return result;
        }

        private BusyIndiatorContentBorderVisualData ExportContentBorderVisualData()
        {
            BusyIndiatorContentBorderVisualData result = new BusyIndiatorContentBorderVisualData();
            // Expects the template root's child at index 2 to be a Border; only its measured size
            // and visibility are exported.
            Border contentBorder = (Border)(VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( this, 0 ), 2 ));

            result.Width = contentBorder.ActualWidth;
            result.Height = contentBorder.ActualHeight;
            result.Visibility = contentBorder.Visibility;

            return result;
        }

        private BusyIndicatorBusyContentVisualData ExportBusyContentVisualData()
        {
            BusyIndicatorBusyContentVisualData result = new BusyIndicatorBusyContentVisualData();
            // Walks from the template root to the Border at index 2, then to that Border's first
            // child, then to its child at index 1. The animation presenter is the sibling at index
            // 0 under the same parent.
            ContentPresenter contentPresenter = (ContentPresenter)(VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( this, 0 ), 2 ), 0 ), 1 ));

            // The live ContentPresenter is stored along with its measured values, so the snapshot
            // keeps a reference into the visual tree.
            result.Presenter = contentPresenter;
            result.Height = contentPresenter.ActualHeight;
            result.Width = contentPresenter.ActualWidth;
            result.Content = contentPresenter.Content;
            result.Visibility = contentPresenter.Visibility;

            return result;
        }

        private BusyIndicatorAnimationVisualData ExportAnimationVisualData()
        {
            BusyIndicatorAnimationVisualData result = new BusyIndicatorAnimationVisualData();
            // Follows the same path as the busy content but ends at index 0. Its Content is the
            // animation presenter that the specific exporters cast to their expected types.
            ContentPresenter animationPresenter = (ContentPresenter)(VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( this, 0 ), 2 ), 0 ), 0 ));

            result.Height = animationPresenter.ActualHeight;
            result.Width = animationPresenter.ActualWidth;
            // Content is kept because ExportViewShapes passes this object to the
            // animation-specific exporter, which reads the presenter from it.
            result.Content = animationPresenter.Content;

            return result;
        }

        private BusyIndicatorAzureBusyAnimationVisualData ExportAzureBusyAnimationVisualData(BusyIndicatorAnimationVisualData animation)
        {
            BusyIndicatorAzureBusyAnimationVisualData result = new BusyIndicatorAzureBusyAnimationVisualData();

            // The as cast yields null when Content is a different presenter type. The
            // AnimationType passed by the caller must therefore match the animation actually shown
            // for the child lookups below to work.
            AzureBusyAnimationPresenter animationPresenter = animation.Content as AzureBusyAnimationPresenter;
            // The presenter's first visual child is a Viewbox whose Child is a Grid of six
            // containers, each holding its Path as first child. The paths are read in container
            // order, 0 to 5.
            Viewbox root = (Viewbox)VisualTreeHelper.GetChild( animationPresenter, 0 );
            Grid content = (Grid)root.Child;

            Path linesLevelOnePath = (Path)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( content, 0 ), 0 );
            Path linesLevelTwoPath = (Path)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( content, 1 ), 0 );
            Path linesLevelThreePath = (Path)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( content, 2 ), 0 );
            Path linesLevelFourPath = (Path)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( content, 3 ), 0 );
            Path linesLevelFivePath = (Path)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( content, 4 ), 0 );
            Path linesLevelSixPath = (Path)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( content, 5 ), 0 );

            // The current state is taken from the first visual state group declared on the Viewbox
            // root, and the cast needs at least one group to be present.
            result.CurrentVisualState = ( VisualStateManager.GetVisualStateGroups( root )[0] as VisualStateGroup ).CurrentState;
            // Size comes from the shared animation snapshot rather than from the Viewbox, so this
            // export reports the animation presenter's measured size.
            result.Height = animation.Height;
            result.Width = animation.Width;
            result.LowerElementsFill = animationPresenter.LowerElementsFill;
            result.UpperElementsFill = animationPresenter.UpperElementsFill;
            result.AnimationTotalDuration = animationPresenter.AnimationTotalDuration;

            // List order matches the container index, so element 0 describes the Path in the first
            // container.
            result.AnimationPaths = new List<AzureBusyAnimationShapesVisualData>();
            result.AnimationPaths.Add( new AzureBusyAnimationShapesVisualData() { Fill = linesLevelOnePath.Fill, Opacity = linesLevelOnePath.Opacity } );
            result.AnimationPaths.Add( new AzureBusyAnimationShapesVisualData() { Fill = linesLevelTwoPath.Fill, Opacity = linesLevelTwoPath.Opacity } );
            result.AnimationPaths.Add( new AzureBusyAnimationShapesVisualData() { Fill = linesLevelThreePath.Fill, Opacity = linesLevelThreePath.Opacity } );
            result.AnimationPaths.Add( new AzureBusyAnimationShapesVisualData() { Fill = linesLevelFourPath.Fill, Opacity = linesLevelFourPath.Opacity } );
            result.AnimationPaths.Add( new AzureBusyAnimationShapesVisualData() { Fill = linesLevelFivePath.Fill, Opacity = linesLevelFivePath.Opacity } );
            result.AnimationPaths.Add( new AzureBusyAnimationShapesVisualData() { Fill = linesLevelSixPath.Fill, Opacity = linesLevelSixPath.Opacity } );

            return result;
        }

        private BusyIndicatorGearsBusyAnimationVisualData ExportGearsBusyAnimationVisualData( BusyIndicatorAnimationVisualData animation )
        {
            BusyIndicatorGearsBusyAnimationVisualData result = new BusyIndicatorGearsBusyAnimationVisualData();

            GearsBusyAnimationPresenter animationPresenter = animation.Content as GearsBusyAnimationPresenter;
            Viewbox root = (Viewbox)VisualTreeHelper.GetChild( animationPresenter, 0 );
            Grid content = (Grid)root.Child;

            // The two gear Paths are direct children 0 and 1 of the Grid. Their Width and Height
            // are the values set on the shapes, not measured sizes.
            Path bigGearPath = (Path)VisualTreeHelper.GetChild( content, 0 );
            Path smallGearPath = (Path)VisualTreeHelper.GetChild( content, 1 );

            result.CurrentVisualState = ( VisualStateManager.GetVisualStateGroups( root )[0] as VisualStateGroup ).CurrentState;
            result.Height = animation.Height;
            result.Width = animation.Width;
            result.BigGearFill = animationPresenter.BigGearFill;
            result.SmallGearFill = animationPresenter.SmallGearFill;
            result.AnimationTotalDuration = animationPresenter.AnimationTotalDuration;
            result.AnimationPaths = new List<GearsBusyAnimationShapesVisualData>();
            result.AnimationPaths.Add( new GearsBusyAnimationShapesVisualData() { Fill = bigGearPath.Fill, Height = bigGearPath.Height, Width = bigGearPath.Width } );
            result.AnimationPaths.Add( new GearsBusyAnimationShapesVisualData() { Fill = smallGearPath.Fill, Height = smallGearPath.Height, Width = smallGearPath.Width } );

            return result;
        }

        private BusyIndicatorProgressBarBusyAnimationVisualData ExportProgressBarBusyAnimationVisualData( BusyIndicatorAnimationVisualData animation )
        {
            BusyIndicatorProgressBarBusyAnimationVisualData result = new BusyIndicatorProgressBarBusyAnimationVisualData();

            ProgressBarBusyAnimationPresenter animationPresenter = animation.Content as ProgressBarBusyAnimationPresenter;
            // The ProgressBar is the first child of the presenter's first child. Its template root
            // Grid holds the border at index 0 and, at index 2, a panel with the indicator
            // rectangle at 0 and the animation rectangle at 1.
            ProgressBar progressBar = (ProgressBar)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( animationPresenter, 0 ), 0 );
            Grid templateRoot = (Grid)VisualTreeHelper.GetChild( progressBar, 0 );
            Border progressBarBorder = (Border)VisualTreeHelper.GetChild( templateRoot, 0 );
            Rectangle progressBarIndicator = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( templateRoot, 2 ), 0 );
            Rectangle progressBarIndicatorAnimation = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( templateRoot, 2 ), 1 );

            // Unlike the Viewbox-based exporters, this one reads visual state from the
            // ProgressBar's template root Grid.
            result.CurrentVisualState = ( VisualStateManager.GetVisualStateGroups( templateRoot )[0] as VisualStateGroup ).CurrentState;
            result.Height = animation.Height;
            result.Width = animation.Width;
            result.ProgressBarValue = progressBar.Value;
            // Colors are read by casting brushes to SolidColorBrush. The indicator, animation
            // rectangle, border background, border brush and foreground therefore need solid-color
            // brushes; a gradient makes the cast throw, and a null brush fails when Color is read.
            result.ProgressBarIndicatorFill = ((SolidColorBrush)progressBarIndicator.Fill).Color;
            result.ProgressBarIsIndeterminate = progressBar.IsIndeterminate;
            result.ProgressBarIndicatorVisibility = progressBarIndicator.Visibility;
            result.ProgressBarAnimationFill = ((SolidColorBrush)progressBarIndicatorAnimation.Fill).Color;
            result.ProgressBarBackground = ((SolidColorBrush)progressBarBorder.Background).Color;
            result.ProgressBarBorderBrush = ((SolidColorBrush)progressBarBorder.BorderBrush).Color;
            result.ProgressBarBorderThickness = progressBarBorder.BorderThickness;
            result.ProgressBarForeground = ((SolidColorBrush)progressBar.Foreground).Color;
            result.AnimationTotalDuration = animationPresenter.AnimationTotalDuration;

            return result;
        }

        private BusyIndicatorProgressRingBusyAnimationVisualData ExportProgressRingBusyAnimationVisualData( BusyIndicatorAnimationVisualData animation )
        {
            BusyIndicatorProgressRingBusyAnimationVisualData result = new BusyIndicatorProgressRingBusyAnimationVisualData();

            ProgressRingBusyAnimationPresenter animationPresenter = animation.Content as ProgressRingBusyAnimationPresenter;

            Viewbox root = (Viewbox)VisualTreeHelper.GetChild( animationPresenter, 0 );
            UIElement template = root.Child;
            // The Viewbox child holds two Grids. Index 0 is for determinate progress and has a
            // TextBlock at index 3; index 1 is the indeterminate ring without text. Both
            // visibilities are exported, so a reader can tell which one is shown.
            Grid determinateRoot = (Grid)VisualTreeHelper.GetChild( template, 0 );
            Grid indeterminateRoot = (Grid)VisualTreeHelper.GetChild( template, 1 );

            Ellipse ringBackgroundLine1 = (Ellipse)VisualTreeHelper.GetChild( determinateRoot, 0 );
            Path ringLineStroke = (Path)VisualTreeHelper.GetChild( determinateRoot, 1 );
            Path ringBackgroundLine2 = (Path)VisualTreeHelper.GetChild( determinateRoot, 2 );
            TextBlock textBlock = (TextBlock)VisualTreeHelper.GetChild( determinateRoot, 3 );

            Ellipse indeterminateRingBackgroundLine1 = (Ellipse)VisualTreeHelper.GetChild( indeterminateRoot, 0 );
            Path indeterminateRingLineStroke = (Path)VisualTreeHelper.GetChild( indeterminateRoot, 1 );
            Path indeterminateRingBackgroundLine2 = (Path)VisualTreeHelper.GetChild( indeterminateRoot, 2 );

            result.CurrentVisualState = ( VisualStateManager.GetVisualStateGroups( root )[0] as VisualStateGroup ).CurrentState;
            result.Height = animation.Height;
            result.Width = animation.Width;
            result.DeterminateRootVisibility = determinateRoot.Visibility;
            result.IndeterminateRootVisibility = indeterminateRoot.Visibility;
            result.Background = animationPresenter.Background;
            result.Foreground = animationPresenter.Foreground;
            result.RingFill = animationPresenter.RingFill;
            result.RingBackground = animationPresenter.RingBackground;
            // Text is copied as the TextBlock currently displays it, together with its foreground,
            // weight and size.
            result.Text = textBlock.Text;
            result.TextForeground = textBlock.Foreground;
            result.TextFontWeight = textBlock.FontWeight;
            result.TextFontSize = textBlock.FontSize;
            result.AnimationTotalDuration = animationPresenter.AnimationTotalDuration;

            result.DeterminateAnimationShapes = new List<ProgressRingAnimationShapesVisualData>();
            // For the Ellipse, the shape's Fill is exported. For the two Paths, Stroke goes into
            // Fill and StrokeThickness into FillThickness, so each entry's Fill holds the brush
            // that paints that shape.
            result.DeterminateAnimationShapes.Add( new ProgressRingAnimationShapesVisualData() { Fill = ringBackgroundLine1.Fill, Height = ringBackgroundLine1.Height, Width = ringBackgroundLine1.Width } );
            result.DeterminateAnimationShapes.Add( new ProgressRingAnimationShapesVisualData() { Fill = ringLineStroke.Stroke, Height = ringLineStroke.Height, Width = ringLineStroke.Width, FillThickness = ringLineStroke.StrokeThickness } );
            result.DeterminateAnimationShapes.Add( new ProgressRingAnimationShapesVisualData() { Fill = ringBackgroundLine2.Stroke, Height = ringBackgroundLine2.Height, Width = ringBackgroundLine2.Width, FillThickness = ringBackgroundLine2.StrokeThickness } );

            result.IndeterminateAnimationShapes = new List<ProgressRingAnimationShapesVisualData>();
            // Same three-shape layout as the determinate list, read from the indeterminate Grid in
            // the same order: ellipse, stroke path, background path.
            result.IndeterminateAnimationShapes.Add( new ProgressRingAnimationShapesVisualData() { Fill = indeterminateRingBackgroundLine1.Fill, Height = indeterminateRingBackgroundLine1.Height, Width = indeterminateRingBackgroundLine1.Width } );
            result.IndeterminateAnimationShapes.Add( new ProgressRingAnimationShapesVisualData() { Fill = indeterminateRingLineStroke.Stroke, Height = indeterminateRingLineStroke.Height, Width = indeterminateRingLineStroke.Width, FillThickness = indeterminateRingLineStroke.StrokeThickness } );
            result.IndeterminateAnimationShapes.Add( new ProgressRingAnimationShapesVisualData() { Fill = indeterminateRingBackgroundLine2.Stroke, Height = indeterminateRingBackgroundLine2.Height, Width = indeterminateRingBackgroundLine2.Width, FillThickness = indeterminateRingBackgroundLine2.StrokeThickness } );

            return result;
        }

        private BusyIndicatorSpinnerBallsBusyAnimationVisualData ExportSpinnerBallsBusyAnimationVisualData( BusyIndicatorAnimationVisualData animation )
        {
            BusyIndicatorSpinnerBallsBusyAnimationVisualData result = new BusyIndicatorSpinnerBallsBusyAnimationVisualData();

            SpinnerBallsBusyAnimationPresenter animationPresenter = animation.Content as SpinnerBallsBusyAnimationPresenter;

            Viewbox root = (Viewbox)VisualTreeHelper.GetChild( animationPresenter, 0 );
            Canvas template = (Canvas)root.Child;
            // Eight Ellipses are direct Canvas children 0 to 7, and the list built below keeps
            // that index order.
            Ellipse bigDotStoryboard1Animation = (Ellipse)VisualTreeHelper.GetChild( template, 0 );
            Ellipse bigDotStoryboard2Animation = (Ellipse)VisualTreeHelper.GetChild( template, 1 );
            Ellipse bigStationaryDot = (Ellipse)VisualTreeHelper.GetChild( template, 2 );
            Ellipse lowerLeftDot = (Ellipse)VisualTreeHelper.GetChild( template, 3 );
            Ellipse lowerRightDot = (Ellipse)VisualTreeHelper.GetChild( template, 4 );
            Ellipse smallDotStoryboard1Animation = (Ellipse)VisualTreeHelper.GetChild( template, 5 );
            Ellipse smallDotStoryboard2Animation = (Ellipse)VisualTreeHelper.GetChild( template, 6 );
            Ellipse upperLeftDot = (Ellipse)VisualTreeHelper.GetChild( template, 7 );

            result.CurrentVisualState = ( VisualStateManager.GetVisualStateGroups( root )[0] as VisualStateGroup ).CurrentState;
            result.Height = animation.Height;
            result.Width = animation.Width;
            result.AnimationFill = animationPresenter.AnimationFill;
            result.AnimationTotalDuration = animationPresenter.AnimationTotalDuration;

            result.AnimationBalls = new List<SpinnerBallsBusyAnimationShapesVisualData>();
            result.AnimationBalls.Add( new SpinnerBallsBusyAnimationShapesVisualData() { Fill = bigDotStoryboard1Animation.Fill, Height = bigDotStoryboard1Animation.Height, Width = bigDotStoryboard1Animation.Width, Opacity = bigDotStoryboard1Animation.Opacity } );
            result.AnimationBalls.Add( new SpinnerBallsBusyAnimationShapesVisualData() { Fill = bigDotStoryboard2Animation.Fill, Height = bigDotStoryboard2Animation.Height, Width = bigDotStoryboard2Animation.Width, Opacity = bigDotStoryboard2Animation.Opacity } );
            result.AnimationBalls.Add( new SpinnerBallsBusyAnimationShapesVisualData() { Fill = bigStationaryDot.Fill, Height = bigStationaryDot.Height, Width = bigStationaryDot.Width, Opacity = bigStationaryDot.Opacity } );
            result.AnimationBalls.Add( new SpinnerBallsBusyAnimationShapesVisualData() { Fill = lowerLeftDot.Fill, Height = lowerLeftDot.Height, Width = lowerLeftDot.Width, Opacity = lowerLeftDot.Opacity } );
            result.AnimationBalls.Add( new SpinnerBallsBusyAnimationShapesVisualData() { Fill = lowerRightDot.Fill, Height = lowerRightDot.Height, Width = lowerRightDot.Width, Opacity = lowerRightDot.Opacity } );
            result.AnimationBalls.Add( new SpinnerBallsBusyAnimationShapesVisualData() { Fill = smallDotStoryboard1Animation.Fill, Height = smallDotStoryboard1Animation.Height, Width = smallDotStoryboard1Animation.Width, Opacity = smallDotStoryboard1Animation.Opacity } );
            result.AnimationBalls.Add( new SpinnerBallsBusyAnimationShapesVisualData() { Fill = smallDotStoryboard2Animation.Fill, Height = smallDotStoryboard2Animation.Height, Width = smallDotStoryboard2Animation.Width, Opacity = smallDotStoryboard2Animation.Opacity } );
            result.AnimationBalls.Add( new SpinnerBallsBusyAnimationShapesVisualData() { Fill = upperLeftDot.Fill, Height = upperLeftDot.Height, Width = upperLeftDot.Width, Opacity = upperLeftDot.Opacity } );

            return result;
        }

        private BusyIndicatorSpinnerBarsBusyAnimationVisualData ExportSpinnerBarsBusyAnimationVisualData( BusyIndicatorAnimationVisualData animation )
        {
            BusyIndicatorSpinnerBarsBusyAnimationVisualData result = new BusyIndicatorSpinnerBarsBusyAnimationVisualData();

            SpinnerBarsBusyAnimationPresenter animationPresenter = animation.Content as SpinnerBarsBusyAnimationPresenter;

            Viewbox root = (Viewbox)VisualTreeHelper.GetChild( animationPresenter, 0 );
            Canvas template = (Canvas)root.Child;
            // The twelve bars sit in three groups of four. In each group the inner, middle, outer
            // and full rings are at child indices 1, 2, 3 and 0, so tree order and list order
            // differ.
            Rectangle bar1InnerRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 0 ), 1 );
            Rectangle bar5InnerRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 1 ), 0 );
            Rectangle bar9InnerRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 2 ), 0 );
            Rectangle bar2MiddleRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 0 ), 2 );
            Rectangle bar6MiddleRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 1 ), 1 );
            Rectangle bar10MiddleRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 2 ), 1 );
            Rectangle bar3OuterRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 0 ), 3 );
            Rectangle bar7OuterRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 1 ), 2 );
            Rectangle bar11OuterRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 2 ), 2 );
            Rectangle bar4FullRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 0 ), 0 );
            Rectangle bar8FullRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 1 ), 3 );
            Rectangle bar12FullRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 2 ), 3 );

            result.CurrentVisualState = ( VisualStateManager.GetVisualStateGroups( root )[0] as VisualStateGroup ).CurrentState;
            result.Height = animation.Height;
            result.Width = animation.Width;
            result.AnimationFill = animationPresenter.AnimationFill;
            result.AnimationTotalDuration = animationPresenter.AnimationTotalDuration;

            // Bars are listed ring by ring, each ring taking groups 0, 1 and 2: entries 0 to 2 are
            // inner, 3 to 5 middle, 6 to 8 outer and 9 to 11 full. For example, entry 9 is the
            // child at index 0 of group 0.
            result.AnimationBars = new List<SpinnerBarsBusyAnimationShapesVisualData>();
            result.AnimationBars.Add( new SpinnerBarsBusyAnimationShapesVisualData() { Fill = bar1InnerRing.Fill, Height = bar1InnerRing.Height, Width = bar1InnerRing.Width, Opacity = bar1InnerRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsBusyAnimationShapesVisualData() { Fill = bar5InnerRing.Fill, Height = bar5InnerRing.Height, Width = bar5InnerRing.Width, Opacity = bar5InnerRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsBusyAnimationShapesVisualData() { Fill = bar9InnerRing.Fill, Height = bar9InnerRing.Height, Width = bar9InnerRing.Width, Opacity = bar9InnerRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsBusyAnimationShapesVisualData() { Fill = bar2MiddleRing.Fill, Height = bar2MiddleRing.Height, Width = bar2MiddleRing.Width, Opacity = bar2MiddleRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsBusyAnimationShapesVisualData() { Fill = bar6MiddleRing.Fill, Height = bar6MiddleRing.Height, Width = bar6MiddleRing.Width, Opacity = bar6MiddleRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsBusyAnimationShapesVisualData() { Fill = bar10MiddleRing.Fill, Height = bar10MiddleRing.Height, Width = bar10MiddleRing.Width, Opacity = bar10MiddleRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsBusyAnimationShapesVisualData() { Fill = bar3OuterRing.Fill, Height = bar3OuterRing.Height, Width = bar3OuterRing.Width, Opacity = bar3OuterRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsBusyAnimationShapesVisualData() { Fill = bar7OuterRing.Fill, Height = bar7OuterRing.Height, Width = bar7OuterRing.Width, Opacity = bar7OuterRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsBusyAnimationShapesVisualData() { Fill = bar11OuterRing.Fill, Height = bar11OuterRing.Height, Width = bar11OuterRing.Width, Opacity = bar11OuterRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsBusyAnimationShapesVisualData() { Fill = bar4FullRing.Fill, Height = bar4FullRing.Height, Width = bar4FullRing.Width, Opacity = bar4FullRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsBusyAnimationShapesVisualData() { Fill = bar8FullRing.Fill, Height = bar8FullRing.Height, Width = bar8FullRing.Width, Opacity = bar8FullRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsBusyAnimationShapesVisualData() { Fill = bar12FullRing.Fill, Height = bar12FullRing.Height, Width = bar12FullRing.Width, Opacity = bar12FullRing.Opacity } );

            return result;
        }

        private BusyIndicatorSpinnerBarsWaveBusyAnimationVisualData ExportSpinnerBarsWaveBusyAnimationVisualData( BusyIndicatorAnimationVisualData animation )
        {
            BusyIndicatorSpinnerBarsWaveBusyAnimationVisualData result = new BusyIndicatorSpinnerBarsWaveBusyAnimationVisualData();

            SpinnerBarsWaveBusyAnimationPresenter animationPresenter = animation.Content as SpinnerBarsWaveBusyAnimationPresenter;

            Viewbox root = (Viewbox)VisualTreeHelper.GetChild( animationPresenter, 0 );
            Canvas template = (Canvas)root.Child;
            // Here each group's child index equals its ring rank, from 0 for the inner ring to 3
            // for the outer ring, unlike the spinner-bars layout.
            Rectangle bar1InnerRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 0 ), 0 );
            Rectangle bar5InnerRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 1 ), 0 );
            Rectangle bar9InnerRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 2 ), 0 );
            Rectangle bar2MiddleInnerRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 0 ), 1 );
            Rectangle bar6MiddleInnerRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 1 ), 1 );
            Rectangle bar10MiddleInnerRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 2 ), 1 );
            Rectangle bar3MiddleOuterRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 0 ), 2 );
            Rectangle bar7MiddleOuterRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 1 ), 2 );
            Rectangle bar11MiddleOuterRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 2 ), 2 );
            Rectangle bar4OuterRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 0 ), 3 );
            Rectangle bar8OuterRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 1 ), 3 );
            Rectangle bar12OuterRing = (Rectangle)VisualTreeHelper.GetChild( VisualTreeHelper.GetChild( template, 2 ), 3 );

            result.CurrentVisualState = ( VisualStateManager.GetVisualStateGroups( root )[0] as VisualStateGroup ).CurrentState;
            result.Height = animation.Height;
            result.Width = animation.Width;
            result.AnimationFill = animationPresenter.AnimationFill;
            result.AnimationTotalDuration = animationPresenter.AnimationTotalDuration;

            // Entries are ordered by rank and then by group: 0 to 2 inner, 3 to 5 middle-inner, 6
            // to 8 middle-outer, 9 to 11 outer.
            result.AnimationBars = new List<SpinnerBarsWaveBusyAnimationShapesVisualData>();
            result.AnimationBars.Add( new SpinnerBarsWaveBusyAnimationShapesVisualData() { Fill = bar1InnerRing.Fill, Height = bar1InnerRing.Height, Width = bar1InnerRing.Width, Opacity = bar1InnerRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsWaveBusyAnimationShapesVisualData() { Fill = bar5InnerRing.Fill, Height = bar5InnerRing.Height, Width = bar5InnerRing.Width, Opacity = bar5InnerRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsWaveBusyAnimationShapesVisualData() { Fill = bar9InnerRing.Fill, Height = bar9InnerRing.Height, Width = bar9InnerRing.Width, Opacity = bar9InnerRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsWaveBusyAnimationShapesVisualData() { Fill = bar2MiddleInnerRing.Fill, Height = bar2MiddleInnerRing.Height, Width = bar2MiddleInnerRing.Width, Opacity = bar2MiddleInnerRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsWaveBusyAnimationShapesVisualData() { Fill = bar6MiddleInnerRing.Fill, Height = bar6MiddleInnerRing.Height, Width = bar6MiddleInnerRing.Width, Opacity = bar6MiddleInnerRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsWaveBusyAnimationShapesVisualData() { Fill = bar10MiddleInnerRing.Fill, Height = bar10MiddleInnerRing.Height, Width = bar10MiddleInnerRing.Width, Opacity = bar10MiddleInnerRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsWaveBusyAnimationShapesVisualData() { Fill = bar3MiddleOuterRing.Fill, Height = bar3MiddleOuterRing.Height, Width = bar3MiddleOuterRing.Width, Opacity = bar3MiddleOuterRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsWaveBusyAnimationShapesVisualData() { Fill = bar7MiddleOuterRing.Fill, Height = bar7MiddleOuterRing.Height, Width = bar7MiddleOuterRing.Width, Opacity = bar7MiddleOuterRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsWaveBusyAnimationShapesVisualData() { Fill = bar11MiddleOuterRing.Fill, Height = bar11MiddleOuterRing.Height, Width = bar11MiddleOuterRing.Width, Opacity = bar11MiddleOuterRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsWaveBusyAnimationShapesVisualData() { Fill = bar4OuterRing.Fill, Height = bar4OuterRing.Height, Width = bar4OuterRing.Width, Opacity = bar4OuterRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsWaveBusyAnimationShapesVisualData() { Fill = bar8OuterRing.Fill, Height = bar8OuterRing.Height, Width = bar8OuterRing.Width, Opacity = bar8OuterRing.Opacity } );
            result.AnimationBars.Add( new SpinnerBarsWaveBusyAnimationShapesVisualData() { Fill = bar12OuterRing.Fill, Height = bar12OuterRing.Height, Width = bar12OuterRing.Width, Opacity = bar12OuterRing.Opacity } );

            return result;
        }

        private BusyIndicatorSpinnerSegmentedBusyAnimationVisualData ExportSpinnerSegmentedBusyAnimationVisualData( BusyIndicatorAnimationVisualData animation )
        {
            BusyIndicatorSpinnerSegmentedBusyAnimationVisualData result = new BusyIndicatorSpinnerSegmentedBusyAnimationVisualData();

            SpinnerSegmentedBusyAnimationPresenter animationPresenter = animation.Content as SpinnerSegmentedBusyAnimationPresenter;

            Viewbox root = (Viewbox)VisualTreeHelper.GetChild( animationPresenter, 0 );
            Canvas template = (Canvas)root.Child;
            // Eight segment Paths are Canvas children 0 to 7. Only Fill and Opacity are kept, and
            // list order follows the child index.
            Path segment1Fill = (Path)VisualTreeHelper.GetChild( template, 0 );
            Path segment2Fill = (Path)VisualTreeHelper.GetChild( template, 1 );
            Path segment3Fill = (Path)VisualTreeHelper.GetChild( template, 2 );
            Path segment4Fill = (Path)VisualTreeHelper.GetChild( template, 3 );
            Path segment5Fill = (Path)VisualTreeHelper.GetChild( template, 4 );
            Path segment6Fill = (Path)VisualTreeHelper.GetChild( template, 5 );
            Path segment7Fill = (Path)VisualTreeHelper.GetChild( template, 6 );
            Path segment8Fill = (Path)VisualTreeHelper.GetChild( template, 7 );

            result.CurrentVisualState = ( VisualStateManager.GetVisualStateGroups( root )[0] as VisualStateGroup ).CurrentState;
            result.Height = animation.Height;
            result.Width = animation.Width;
            result.AnimationFill = animationPresenter.AnimationFill;
            result.AnimationTotalDuration = animationPresenter.AnimationTotalDuration;

            result.AnimationSegments = new List<SpinnerSegmentedBusyAnimationShapesVisualData>();
            result.AnimationSegments.Add( new SpinnerSegmentedBusyAnimationShapesVisualData() { Fill = segment1Fill.Fill, Opacity = segment1Fill.Opacity } );
            result.AnimationSegments.Add( new SpinnerSegmentedBusyAnimationShapesVisualData() { Fill = segment2Fill.Fill, Opacity = segment2Fill.Opacity } );
            result.AnimationSegments.Add( new SpinnerSegmentedBusyAnimationShapesVisualData() { Fill = segment3Fill.Fill, Opacity = segment3Fill.Opacity } );
            result.AnimationSegments.Add( new SpinnerSegmentedBusyAnimationShapesVisualData() { Fill = segment4Fill.Fill, Opacity = segment4Fill.Opacity } );
            result.AnimationSegments.Add( new SpinnerSegmentedBusyAnimationShapesVisualData() { Fill = segment5Fill.Fill, Opacity = segment5Fill.Opacity } );
            result.AnimationSegments.Add( new SpinnerSegmentedBusyAnimationShapesVisualData() { Fill = segment6Fill.Fill, Opacity = segment6Fill.Opacity } );
            result.AnimationSegments.Add( new SpinnerSegmentedBusyAnimationShapesVisualData() { Fill = segment7Fill.Fill, Opacity = segment7Fill.Opacity } );
            result.AnimationSegments.Add( new SpinnerSegmentedBusyAnimationShapesVisualData() { Fill = segment8Fill.Fill, Opacity = segment8Fill.Opacity } );

            return result;
        }

        private BusyIndicatorCustomBusyAnimationVisualData ExportCustomBusyAnimationVisualData(BusyIndicatorAnimationVisualData animation)
        {
            BusyIndicatorCustomBusyAnimationVisualData result = new BusyIndicatorCustomBusyAnimationVisualData();

            CustomBusyAnimationPresenter animationPresenter = animation.Content as CustomBusyAnimationPresenter;
            // The custom presenter's first child is a Border wrapping a ContentPresenter. Unlike
            // the other exporters, no size or visual state is recorded, only the brushes and the
            // content with its template.
            Border animationRootBorder = (Border)VisualTreeHelper.GetChild( animationPresenter, 0 );
            ContentPresenter animationContentPresenter = (ContentPresenter)VisualTreeHelper.GetChild( animationRootBorder, 0 );

            result.Background = animationRootBorder.Background;
            result.BorderBrush = animationRootBorder.BorderBrush;
            // The live ContentPresenter is stored by reference next to its Content and
            // ContentTemplate.
            result.ContentPresenter = animationContentPresenter;
            result.Content = animationContentPresenter.Content;
            result.ContentTemplate = animationContentPresenter.ContentTemplate;

            return result;
        }
    }
    #endregion // XamBusyIndicator
}
